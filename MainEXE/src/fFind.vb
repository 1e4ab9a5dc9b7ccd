Option Explicit On 

Imports System.Windows.Forms

Public Class fFind

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

	 Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
		  ' Owner must be set. The active MDI child must be a fQueryWindow, or the cast throws.
		  If Not Me.Owner.ActiveMdiChild Is Nothing Then
				CType(Me.Owner.ActiveMdiChild, fQueryWindow).FindQueryText(Me.txtFind.Text, False)
				Me.Owner.Focus()
		  End If
	 End Sub

	 Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		  Me.Close()
	 End Sub
End Class
