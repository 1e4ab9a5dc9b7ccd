' Declares a database access contract. Queries either return a DOResult or are written to XML or
' CSV files. Statements run one at a time or as an array. Connections can be checked, opened and
' closed, a transaction isolation level can be set, and the last exception can be read.
Namespace DatabaseAccess

<CLSCompliant(True)> _
Public Interface IDO

    Function GetData(ByVal sql As String) As DOResult

    Function Execute(ByVal sql() As String) As Boolean

    Function Execute(ByVal sql As String) As Boolean

    Property IsolationLevel() As System.Data.IsolationLevel

    Function ConnectionValid() As Boolean

    Function InternalOpenConnection() As Boolean

    Function InternalCloseConnection() As Boolean

    Function GetDataToXml(ByVal sql As String, ByVal xmlFilePath As String, ByVal writeSchema As Boolean) As Boolean

    Function GetDataToCsv(ByVal sql As String, ByVal csvFilePath As String) As Boolean

    ReadOnly Property LastException() As System.Exception

End Interface

End Namespace
