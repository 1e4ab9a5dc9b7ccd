' Lets the user pick an export format and a destination file, then passes both to the DSOThread
' supplied at construction and starts its query. The form closes after every Export click, whether
' or not a file was chosen or a format checked.
Option Explicit On 

Imports System.Windows.Forms

Friend Class fExportTo
    Private _DSOThread As DSOThread
    Private _LocRM As System.Resources.ResourceManager
    Public Sub New(ByVal dsoThread As DSOThread)
        MyBase.New()
        _LocRM = New System.Resources.ResourceManager("fExportToStrings", GetType(fExportTo).Assembly)
        InitializeComponent()
        _DSOThread = dsoThread
    End Sub

	 Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		  Me.Close()
	 End Sub

	 Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
		  Dim saveFilter As New System.Windows.Forms.SaveFileDialog

		  ' Within each format branch, FilePath and ExportTo are set before StartQuery, and the
		  ' query starts only when the dialog returns OK.
		  If optXML.Checked = True Then
				saveFilter.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
				If saveFilter.ShowDialog(Me.Owner) = System.Windows.Forms.DialogResult.OK Then
					 _DSOThread.FilePath = saveFilter.FileName
					 _DSOThread.ExportTo = MainEXE.DSOThread.ExportDirection.ExportXML
					 _DSOThread.StartQuery()
				End If
		  End If
		  If optCSV.Checked = True Then
				saveFilter.Filter = "Text Files (*.txt)|*.txt|Comma Separated Value Files (*.csv)|*.csv|All files (*.*)|*.*"
				If saveFilter.ShowDialog(Me.Owner) = System.Windows.Forms.DialogResult.OK Then
					 _DSOThread.FilePath = saveFilter.FileName
					 _DSOThread.ExportTo = MainEXE.DSOThread.ExportDirection.ExportCSV
					 _DSOThread.StartQuery()
				End If
		  End If
		  If optExcel.Checked = True Then
				saveFilter.Filter = "Excel SpreadSheet (*.xls)|*.xls|All files (*.*)|*.*"
				' For Excel the overwrite prompt is off, so picking an existing workbook gives no
				' warning from the dialog.
				saveFilter.OverwritePrompt = False
				If saveFilter.ShowDialog(Me.Owner) = System.Windows.Forms.DialogResult.OK Then
					 _DSOThread.FilePath = saveFilter.FileName
					 _DSOThread.ExportTo = MainEXE.DSOThread.ExportDirection.ExportExcel
					 _DSOThread.StartQuery()
				End If
		  End If

		  saveFilter.Dispose()
		  Me.Close()
	 End Sub
End Class
