' Dialog that shows error report text in a text box. Send closes it with DialogResult OK and Don't
' Send closes it with Cancel, so the caller can read ErrorText and the result once the form
' closes.
Namespace ExceptionHandling

Class fErrorReport
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Property ErrorText() As String
        Get
            Return txtErrorReport.Text
        End Get
        Set(ByVal Value As String)
            txtErrorReport.Text = Value
        End Set
    End Property

    Private Sub cmdDontSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDontSend.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only sets OK and closes; any sending is left to the code that showed this form.
    ''' </summary>
    Private Sub cmdSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class

End Namespace
