' Provides OLE DB data access. The abstract DOBase keeps the connection string, command timeout,
' error-capture options and the last caught exception, and its protected Internal helpers do the
' work against any IDbConnection together with an adapter or a command. MSAccessDB, FoxProDB and
' GenericOleDB differ only in how they form the connection string. Each of their public calls
' creates a fresh OleDbConnection and a fresh adapter or command, passes them to a helper and then
' drops them, so no connection stays open between calls. Queries come back as DOResult wrappers
' around a DataSet, statement batches run inside one transaction, and query results can also be
' written to XML or CSV files.
Imports System.IO
Imports System.Text
Imports System.Resources
Imports System.Globalization
Imports System.Data.OleDb


#Region "DOBase"
''' <summary>
''' Summary description for DOBase.
''' 
''' Abstract base class.
''' </summary>
Public MustInherit Class DOBase
  Implements IDisposable
  '
  ' Protected Members
  '
  Private _LocRM As ResourceManager = New ResourceManager(GetType(DOBase))
  ''' <summary>
  ''' When True, InternalGetData and the XML/CSV exports store a failure in _LastException instead
  ''' of letting it propagate; the subclasses' GetData also uses it to catch failures while creating
  ''' the connection and adapter.
  ''' </summary>
  Private _CatchExceptions As Boolean
  Private _ConnectionString As String
  ''' <summary>
  ''' Reset to Nothing at the start of each query, export and execute, so it describes only the
  ''' latest such call; the connection helpers set it on failure without resetting it first.
  ''' </summary>
  Private _LastException As Exception
  ''' <summary>
  ''' Applied as CommandTimeout to every query and execute command; its default of 0 means no limit
  ''' for OLE DB commands.
  ''' </summary>
  Private _TimeOut As Integer
  ''' <summary>
  ''' Read only by InternalExecute; see the quote doubling there.
  ''' </summary>
  Private _ParseString As Boolean = False

#Region " IDisposable Support " 
  ' IDisposable
  Private disposedValue As Boolean

  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    If Not Me.disposedValue Then
    End If
    Me.disposedValue = True
  End Sub
#End Region

  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  Protected Sub New()
    ' Default to false.
  End Sub

  Public Property CatchExceptions() As Boolean
    Get
      Return _CatchExceptions
    End Get
    Set(ByVal Value As Boolean)
      _CatchExceptions = Value
    End Set
  End Property

  Public Property ConnectionString() As String
    Get
      Return _ConnectionString
    End Get
    Set(ByVal Value As String)
      _ConnectionString = Value
    End Set
  End Property

  Public ReadOnly Property InternalLastException() As Exception
    Get
      Return _LastException
    End Get
  End Property

  Public Property TimeOut() As Integer
    Get
      Return _TimeOut
    End Get
    Set(ByVal Value As Integer)
      _TimeOut = Value
    End Set
  End Property

  Public Property ParseString() As Boolean
    Get
      Return _ParseString
    End Get
    Set(ByVal Value As Boolean)
      _ParseString = Value
    End Set
  End Property

  ''' <summary>
  ''' Only DataException is caught here. OLE DB failures are DbException, which is not a
  ''' DataException, so they propagate to the caller.
  ''' </summary>
  Protected Function InternalOpenConnection(ByVal idbconnection As IDbConnection) As Boolean
    If idbconnection Is Nothing Then
      Throw New ArgumentNullException("idbConnection", _LocRM.GetString("NullArgument"))
    End If
    Try
      idbconnection.ConnectionString = _ConnectionString
      idbconnection.Open()
      Return True
    Catch exp As DataException
      _LastException = exp
      Return False
    End Try
  End Function

  Protected Function InternalConnectionValid(ByVal idbConnection As IDbConnection) As Boolean
    ' Check for null arg and throw.
    If idbConnection Is Nothing Then
      Throw New ArgumentNullException("idbConnection", _LocRM.GetString("NullArgument"))
    End If
    ' Opening and closing at once checks that the connection string and provider work without
    ' holding a connection. Both provider errors and DataException give False.
    Try
      idbConnection.ConnectionString = _ConnectionString
      idbConnection.Open()
      idbConnection.Close()
      Return True
    Catch exp As Exception When TypeOf exp Is DataException OrElse TypeOf exp Is Common.DbException
      _LastException = exp
      Return False
    End Try
  End Function

  Protected Function InternalCloseConnection(ByVal idbconnection As IDbConnection) As Boolean
    If idbconnection Is Nothing Then
      Throw New ArgumentNullException("idbConnection", _LocRM.GetString("NullArgument"))
    End If
    Try
      idbconnection.Close()
      Return True
    Catch exp As DataException
      _LastException = exp
      Return False
    End Try
  End Function

  Protected Function InternalGetData(ByVal idbConnection As IDbConnection, ByVal idbDataAdapter As IDbDataAdapter) As DOResult
    Dim ds As New DataSet
    ' Check for null arg and throw.
    If idbConnection Is Nothing Then
      Throw New ArgumentNullException("idbConnection", _LocRM.GetString("NullArgument"))
    End If
    If idbDataAdapter Is Nothing Then
      Throw New ArgumentNullException("idbDataadapter", _LocRM.GetString("NullArgument"))
    End If
    ' Cleared before Fill so a caller can tell from LastException whether this query failed.
    _LastException = Nothing
    ds.Locale = CultureInfo.InvariantCulture
    ' The adapter has to carry a SelectCommand; its timeout is set before Fill runs.
    idbDataAdapter.SelectCommand.CommandTimeout = _TimeOut
    If (CatchExceptions) Then
      Try
        ' Fill opens and closes the adapter's connection itself when that connection is closed, so
        ' no explicit Open is needed. A failed Fill is kept in _LastException, and the DataSet is
        ' returned as far as it was filled, possibly with no tables.
        idbDataAdapter.Fill(ds)
      Catch ex As Exception
        _LastException = ex
      End Try
    Else
      idbDataAdapter.Fill(ds)
    End If
    ' The DOResult is built in both paths, so with CatchExceptions a failed query and an empty
    ' result differ only in LastException.
    Return New DOResult(ds)
  End Function

  ''' <summary>
  ''' Keeps a provider's failure to create its connection as InternalGetData keeps a failed Fill.
  ''' Mono has no OLE DB provider, so every OLE DB query fails this way there.
  ''' </summary>
  Protected Function InternalProviderFailed(ByVal exp As Exception) As DOResult
    _LastException = exp
    ' The empty DataSet makes the failure look like a query with no results to callers that do not
    ' check LastException.
    Return New DOResult(New DataSet)
  End Function

  ''' <summary>
  ''' Runs all statements on one connection inside one transaction and commits only after the last
  ''' one succeeds. A DataException or a provider's DbException rolls everything back and returns
  ''' False. The connection is always closed. An empty array commits nothing and returns True. The
  ''' transaction is created here, and because it is passed ByVal the caller's variable is never set.
  ''' </summary>
  Protected Function InternalExecute(ByVal sqlString() As String, ByVal idbConnection As IDbConnection, ByVal idbCommand As IDbCommand, ByVal idbTransaction As IDbTransaction) As Boolean
    Dim i As Integer
    ' check for null arguments
    If idbConnection Is Nothing Then
      Throw New ArgumentNullException("idbConnection", _LocRM.GetString("NullArgument"))
    End If
    If idbCommand Is Nothing Then
      Throw New ArgumentNullException("idbCommand", _LocRM.GetString("NullArgument"))
    End If
    If sqlString Is Nothing Then
      Throw New ArgumentNullException("sqlString", _LocRM.GetString("NullArgument"))
    End If
    idbCommand.CommandTimeout = TimeOut
    _LastException = Nothing
    ' Open sits outside the Try blocks: if it fails, the exception propagates and no transaction
    ' exists yet.
    idbConnection.Open()
    idbCommand.Connection = idbConnection
    idbTransaction = idbConnection.BeginTransaction()
    idbCommand.Transaction = idbTransaction
    Try
      Try
        For i = 0 To sqlString.Length - 1
          idbCommand.CommandText = sqlString(i)
          ' With ParseString set, every single quote in the whole statement is doubled, including
          ' the quotes that delimit its literals; with the default False, statements run as given.
          If _ParseString Then idbCommand.CommandText = sqlString(i).Replace("'", "''")
          ' The affected-row count is discarded, so an UPDATE that matches no rows still counts as
          ' success.
          idbCommand.ExecuteNonQuery()
        Next
        idbTransaction.Commit()
        Return True
      Catch exp As Exception When TypeOf exp Is DataException OrElse TypeOf exp Is Common.DbException
        ' The caught exception is not stored, so after a False result LastException stays Nothing.
        ' Other exception types skip the rollback and propagate, still passing through the
        ' Finally.
        idbTransaction.Rollback()
        Return False
      End Try
    Finally
      ' Runs after commit, after rollback and on propagated exceptions alike.
      idbConnection.Close()
    End Try
  End Function

  ''' <summary>
  ''' Saves the data as an XML document (without schema) 
  ''' </summary>
  ''' <remarks>
  ''' This method uses the provided data adapter to run it's SQL statement, the provided 
  ''' data adapter <c>MUST</c> therefore use the provided connection object.  Failure 
  ''' to do so may create two connections to the database.
  ''' </remarks>
  Protected Function InternalGetDataToXml(ByVal idbConnection As IDbConnection, ByVal idbDataAdapter As IDbDataAdapter, ByVal xmlFilePath As String) As Boolean
    ' Delegates with writeSchema False, so the file holds data only.
    Return Me.InternalGetDataToXml(idbConnection, idbDataAdapter, xmlFilePath, False)
  End Function

  ''' <summary>
  ''' Saves the data as an XML document (optional schema) 
  ''' </summary>
  ''' <remarks>
  ''' This method uses the provided data adapter to run it's SQL statement, the provided 
  ''' data adapter <c>MUST</c> therefore use the provided connection object.  Failure 
  ''' to do so may create two connections to the database.
  ''' </remarks>
  Protected Function InternalGetDataToXml(ByVal idbConnection As IDbConnection, ByVal idbDataAdapter As IDbDataAdapter, ByVal xmlFilePath As String, ByVal writeSchema As Boolean) As Boolean
    Dim ds As New DataSet
    ' Check for null arg and throw.
    If idbConnection Is Nothing Then
      Throw New ArgumentNullException("idbConnection", _LocRM.GetString("NullArgument"))
    End If
    If idbDataAdapter Is Nothing Then
      Throw New ArgumentNullException("idbDataadapter", _LocRM.GetString("NullArgument"))
    End If
    If xmlFilePath Is Nothing Then
      Throw New ArgumentNullException("xmlFilePath", _LocRM.GetString("NullArgument"))
    End If
    _LastException = Nothing
    ds.Locale = CultureInfo.InvariantCulture
    idbDataAdapter.SelectCommand.CommandTimeout = Me.TimeOut
    Try
      idbDataAdapter.Fill(ds)
      If Not xmlFilePath Is Nothing Then
        If writeSchema Then
          ' WriteSchema embeds an inline XSD so the file can be read back with its column types;
          ' IgnoreSchema writes only the rows.
          ds.WriteXml(xmlFilePath, XmlWriteMode.WriteSchema)
        Else
          ds.WriteXml(xmlFilePath, XmlWriteMode.IgnoreSchema)
        End If

      End If
    Catch ex As Exception When Me.CatchExceptions
      _LastException = ex
    End Try
    idbConnection.Close()
    ' True means only that no exception escaped; a caught failure shows up solely through
    ' LastException.
    Return True
  End Function

  ''' <summary>
  ''' Saves the data as a comma delimited file.
  ''' </summary>
  ''' <remarks>
  ''' This method uses the provided data adapter to run it's SQL statement, the provided 
  ''' data adapter <c>MUST</c> therefore use the provided connection object.  Failure 
  ''' to do so may create two connections to the database.
  '''  </remarks>
  Protected Function InternalGetDataToCsv(ByVal idbConnection As IDbConnection, ByVal idbDataAdapter As IDbDataAdapter, ByVal csvFilePath As String) As Boolean
    Dim sw As StreamWriter
    Dim ds As New DataSet
    Dim i As Integer
    Dim k As Integer
    Dim sb As New StringBuilder
    ' Check for null arg and throw.
    If idbConnection Is Nothing Then
      Throw New ArgumentNullException("idbConnection", _LocRM.GetString("NullArgument"))
    End If
    If idbDataAdapter Is Nothing Then
      Throw New ArgumentNullException("idbDataadapter", _LocRM.GetString("NullArgument"))
    End If
    _LastException = Nothing
    ds.Locale = CultureInfo.InvariantCulture
    idbDataAdapter.SelectCommand.CommandTimeout = Me.TimeOut
    Try
      idbDataAdapter.Fill(ds)
      ' The file is created or overwritten before the row count is checked, so an empty result
      ' leaves an empty file. No header row is written, and only the first result table is used.
      sw = New StreamWriter(csvFilePath)
      If Not ds.Tables(0).Rows.Count = 0 Then
        For i = 0 To ds.Tables(0).Rows.Count - 1
          For k = 0 To ds.Tables(0).Columns.Count - 1
            ' Every field is quoted and a NULL becomes an empty quoted field: the values 12, say
            ' "hi" and NULL give the line "12","say ""hi""","".
            sb.Append(ControlChars.Quote)
            If ds.Tables(0).Rows(i).Item(k) Is DBNull.Value Then
              sb.Append("")
            Else
              ' A double quote inside the field is doubled, so the field stays one field.
              sb.Append(ds.Tables(0).Rows(i).Item(k).ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote))
            End If
            sb.Append(ControlChars.Quote)
            If k < ds.Tables(0).Columns.Count - 1 Then sb.Append(",")
          Next
          sw.WriteLine(sb.ToString)
          ' Emptying the builder lets it be reused for the next row.
          sb.Remove(0, sb.Length)
        Next
      End If
      sw.Close()
    Catch ex As Exception When Me.CatchExceptions
      _LastException = ex
    End Try
    idbConnection.Close()
    ' As in the XML export, True is returned whether or not a failure was caught.
    Return True
  End Function


End Class
#End Region

''' <summary>
''' Connects to a Jet database file, adding user id and PWD to the connection string when they are
''' not blank; each credential change rebuilds the string.
''' </summary>
Public Class MSAccessDB
  Inherits DOBase
  Implements IDO
  '
  ' Private members
  '
  Private _ConnectionString As String
  Private _FilePath As String
  Private _Username As String
  Private _Password As String
  Private _IsolationLevel As IsolationLevel

#Region "Constructors and Security Properties"
  ''' <summary>
  ''' Passing Nothing for both credentials becomes "" through the setters, so no credentials are
  ''' added.
  ''' </summary>
  Public Sub New(ByVal filePath As String)
    Me.New(filePath, Nothing, Nothing)
  End Sub

  Public Sub New(ByVal filePath As String, ByVal userName As String, ByVal password As String)
    ' _FilePath is assigned first because each setter calls ConnectionStringBuilder, which reads
    ' it.
    _FilePath = filePath
    Me.UserName = userName
    Me.Password = password
    ConnectionStringBuilder()
  End Sub

  ''' <summary>
  ''' Exposes the base class's InternalLastException through IDO.
  ''' </summary>
  Public Shadows ReadOnly Property LastException() As Exception Implements IDO.LastException
    Get
      Return Me.InternalLastException
    End Get
  End Property

  Public Property Password() As String
    Get
      Return _Password
    End Get
    Set(ByVal Value As String)
      ' Nothing is stored as "", so the getter never returns Nothing.
      If Value Is Nothing Then
        _Password = ""
      Else
        _Password = Value
      End If
      Me.ConnectionStringBuilder()
    End Set
  End Property

  Public Property UserName() As String
    Get
      Return _Username
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing Then
        _Username = ""
      Else
        _Username = Value
      End If
      Me.ConnectionStringBuilder()
    End Set
  End Property

#End Region

  Public Property IsolationLevel() As IsolationLevel Implements IDO.IsolationLevel
    Get
      Return _IsolationLevel
    End Get
    Set(ByVal Value As IsolationLevel)
      _IsolationLevel = Value
    End Set
  End Property

  Private Sub ConnectionStringBuilder()
    ' Example: file codes.mdb with user admin and a blank password gives
    ' Provider=Microsoft.Jet.OLEDB.4.0;Data Source=codes.mdb;user id=admin. Values that are only
    ' whitespace count as blank and are left out.
    Me.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _FilePath
    If Not _Username Is Nothing AndAlso Not _Username.Trim.Length = 0 Then
      ConnectionString = ConnectionString & ";user id=" & _Username
    End If
    If Not _Password Is Nothing AndAlso Not _Password.Trim.Length = 0 Then
      ConnectionString = ConnectionString & ";PWD=" & _Password
    End If
  End Sub

  ''' <summary>
  ''' A throwaway connection is tested and then disposed, so nothing stays open.
  ''' </summary>
  Public Function ConnectionValid() As Boolean Implements IDO.ConnectionValid
    Dim objCN As New OleDbConnection(ConnectionString)
    Dim isValid As Boolean = InternalConnectionValid(objCN)
    objCN.Dispose()
    Return isValid
  End Function

  <CLSCompliant(False)> Public Overloads Function GetData(ByVal sql As String) As DOResult Implements IDO.GetData
    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    ' Construction is guarded: with CatchExceptions, a failure here becomes an empty DOResult with
    ' LastException set; without it, the exception propagates.
    Try
      idbc = New OleDbConnection(Me.ConnectionString)
      ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Catch ex As Exception When CatchExceptions
      Return InternalProviderFailed(ex)
    End Try
    ' The connection is actually opened by the Fill inside InternalGetData.
    Return InternalGetData(idbc, ida)
  End Function

  Public Function Execute(ByVal sql As String) As Boolean Implements IDO.Execute
    Dim arr(0) As String
    arr(0) = sql
    ' A single statement still runs through the array overload, so it also gets its own
    ' transaction.
    Return Execute(arr)
  End Function

  Public Function Execute(ByVal sql() As String) As Boolean Implements IDO.Execute
    Dim idbc As OleDbConnection = New OleDbConnection(Me.ConnectionString)
    Dim idbTrxn As OleDbTransaction = Nothing
    Dim idbcm As OleDbCommand = New OleDbCommand
    Dim wasExecuted As Boolean
    ' idbTrxn is still Nothing afterwards; the transaction exists only inside InternalExecute.
    wasExecuted = Me.InternalExecute(sql, idbc, idbcm, idbTrxn)
    idbc.Dispose()
    idbcm.Dispose()
    Return wasExecuted
  End Function

  Public Function GetDataToCsv(ByVal sql As String, ByVal csvFilePath As String) As Boolean Implements IDO.GetDataToCsv
    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    ' Unlike GetData, construction here is not guarded, so a failure to create the connection
    ' propagates even with CatchExceptions set.
    idbc = New OleDbConnection(Me.ConnectionString)
    ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Return MyBase.InternalGetDataToCsv(idbc, ida, csvFilePath)
  End Function

  Public Function GetDataToXml(ByVal sql As String, ByVal xmlFilePath As String, ByVal writeSchema As Boolean) As Boolean Implements IDO.GetDataToXml

    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    idbc = New OleDbConnection(Me.ConnectionString)
    ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Return MyBase.InternalGetDataToXml(idbc, ida, xmlFilePath, writeSchema)

  End Function

  Public Overloads Function InternalCloseConnection() As Boolean Implements IDO.InternalCloseConnection
  End Function

  Public Overloads Function InternalOpenConnection() As Boolean Implements IDO.InternalOpenConnection
  End Function

End Class

''' <summary>
''' Connects to a Visual FoxPro data path through the vfpoledb provider. It takes no credentials;
''' its query, execute and export methods match MSAccessDB's line for line.
''' </summary>
Public Class FoxProDB
  Inherits DOBase
  Implements IDO
  '
  ' Private members
  '
  Private _ConnectionString As String
  Private _FilePath As String
  Private _IsolationLevel As IsolationLevel

#Region "Constructors"
  Public Sub New(ByVal filePath As String)
    _FilePath = filePath
    ConnectionStringBuilder()
  End Sub

#End Region

  Public Shadows ReadOnly Property LastException() As Exception Implements IDO.LastException
    Get
      Return Me.InternalLastException
    End Get
  End Property

  Private Sub ConnectionStringBuilder()
    ' Built once, in the constructor; setting the base ConnectionString afterwards replaces it.
    Me.ConnectionString = "Provider=vfpoledb;Data Source=" & _FilePath
  End Sub

  Public Property IsolationLevel() As IsolationLevel Implements IDO.IsolationLevel
    Get
      Return _IsolationLevel
    End Get
    Set(ByVal Value As IsolationLevel)
      _IsolationLevel = Value
    End Set
  End Property

  Public Function ConnectionValid() As Boolean Implements IDO.ConnectionValid
    Dim objCN As New OleDbConnection(ConnectionString)
    Dim isValid As Boolean = InternalConnectionValid(objCN)
    objCN.Dispose()
    Return isValid
  End Function

  <CLSCompliant(False)> Public Overloads Function GetData(ByVal sql As String) As DOResult Implements IDO.GetData
    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    Try
      idbc = New OleDbConnection(Me.ConnectionString)
      ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Catch ex As Exception When CatchExceptions
      Return InternalProviderFailed(ex)
    End Try
    Return MyBase.InternalGetData(idbc, ida)
  End Function

  Public Function Execute(ByVal sql As String) As Boolean Implements IDO.Execute
    Dim arr(0) As String
    arr(0) = sql
    Return Execute(arr)
  End Function

  Public Function Execute(ByVal sql() As String) As Boolean Implements IDO.Execute
    Dim idbc As OleDbConnection = New OleDbConnection(Me.ConnectionString)
    Dim idbTrxn As OleDbTransaction = Nothing
    Dim idbcm As OleDbCommand = New OleDbCommand
    Dim wasExecuted As Boolean
    wasExecuted = Me.InternalExecute(sql, idbc, idbcm, idbTrxn)
    idbc.Dispose()
    idbcm.Dispose()
    Return wasExecuted
  End Function

  Public Function GetDataToCsv(ByVal sql As String, ByVal csvFilePath As String) As Boolean Implements IDO.GetDataToCsv
    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    idbc = New OleDbConnection(Me.ConnectionString)
    ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Return MyBase.InternalGetDataToCsv(idbc, ida, csvFilePath)
  End Function

  Public Function GetDataToXml(ByVal sql As String, ByVal xmlFilePath As String, ByVal writeSchema As Boolean) As Boolean Implements IDO.GetDataToXml

    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    idbc = New OleDbConnection(Me.ConnectionString)
    ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Return MyBase.InternalGetDataToXml(idbc, ida, xmlFilePath, writeSchema)

  End Function

  Public Overloads Function InternalCloseConnection() As Boolean Implements IDO.InternalCloseConnection
  End Function

  Public Overloads Function InternalOpenConnection() As Boolean Implements IDO.InternalOpenConnection
  End Function

End Class

''' <summary>
''' Takes a complete OLE DB connection string and uses it unchanged.
''' </summary>
Public Class GenericOleDB
  Inherits DOBase
  Implements IDO
  '
  ' Private members
  '
  Private _ConnectionString As String
  Private _IsolationLevel As IsolationLevel

#Region "Constructors and Security Properties"
  Public Sub New(ByVal connectionString As String)
    _ConnectionString = connectionString
    ' The string is kept twice. GetData, GetDataToCsv and GetDataToXml read _ConnectionString,
    ' while ConnectionValid and Execute read the base ConnectionString, so setting
    ' ConnectionString later changes only the latter two.
    Me.ConnectionString = connectionString
  End Sub

#End Region

  Public Shadows ReadOnly Property LastException() As Exception Implements IDO.LastException
    Get
      Return Me.InternalLastException
    End Get
  End Property

  Public Property IsolationLevel() As IsolationLevel Implements IDO.IsolationLevel
    Get
      Return _IsolationLevel
    End Get
    Set(ByVal Value As IsolationLevel)
      _IsolationLevel = Value
    End Set
  End Property

  Public Function ConnectionValid() As Boolean Implements IDO.ConnectionValid
    Dim objCN As New OleDbConnection(ConnectionString)
    Dim isValid As Boolean = InternalConnectionValid(objCN)
    objCN.Dispose()
    Return isValid
  End Function

  <CLSCompliant(False)> Public Overloads Function GetData(ByVal sql As String) As DOResult Implements IDO.GetData
    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    Try
      idbc = New OleDbConnection(Me._ConnectionString)
      ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Catch ex As Exception When CatchExceptions
      Return InternalProviderFailed(ex)
    End Try
    Return MyBase.InternalGetData(idbc, ida)
  End Function

  Public Function Execute(ByVal sql As String) As Boolean Implements IDO.Execute
    Dim arr(0) As String
    arr(0) = sql
    Return Execute(arr)
  End Function

  Public Function Execute(ByVal sql() As String) As Boolean Implements IDO.Execute
    Dim idbc As OleDbConnection = New OleDbConnection(Me.ConnectionString)
    Dim idbTrxn As OleDbTransaction = Nothing
    Dim idbcm As OleDbCommand = New OleDbCommand
    Dim wasExecuted As Boolean
    wasExecuted = Me.InternalExecute(sql, idbc, idbcm, idbTrxn)
    idbc.Dispose()
    idbcm.Dispose()
    Return wasExecuted
  End Function

  Public Function GetDataToCsv(ByVal sql As String, ByVal csvFilePath As String) As Boolean Implements IDO.GetDataToCsv
    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    idbc = New OleDbConnection(Me._ConnectionString)
    ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Return MyBase.InternalGetDataToCsv(idbc, ida, csvFilePath)

  End Function

  Public Function GetDataToXml(ByVal sql As String, ByVal xmlFilePath As String, ByVal writeSchema As Boolean) As Boolean Implements IDO.GetDataToXml
    Dim idbc As IDbConnection
    Dim ida As IDbDataAdapter
    idbc = New OleDbConnection(Me._ConnectionString)
    ida = New OleDbDataAdapter(sql, CType(idbc, OleDbConnection))
    Return MyBase.InternalGetDataToXml(idbc, ida, xmlFilePath, writeSchema)

  End Function

  Public Overloads Function InternalCloseConnection() As Boolean Implements IDO.InternalCloseConnection
  End Function

  Public Overloads Function InternalOpenConnection() As Boolean Implements IDO.InternalOpenConnection
  End Function

End Class
