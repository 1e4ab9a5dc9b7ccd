Imports System.Data.OleDb

''' <summary>
''' SQL Server implementation of IDO over OLE DB, using the sqloledb provider.
''' </summary>
Public Class SqlServerDB
    Inherits DOBase
    Implements IDO

#Region "Declarations"

    Private _DefaultDatabase, _Password, _ServerAddress, _Username As String
    Private _IsolationLevel As IsolationLevel

#End Region

#Region "Constructors"

    ''' <summary>
    ''' An empty defaultDatabase leaves the Database clause out of the connection string.
    ''' </summary>
    Public Sub New(ByVal serverAddress As String, ByVal userName As String, ByVal password As String)
        Me.New(serverAddress, userName, password, "")
    End Sub

    ''' <summary>
    ''' defaultDatabase must not be Nothing. The builder reads its Length, and there is no
    ''' property to change it later.
    ''' </summary>
    Public Sub New(ByVal serverAddress As String, ByVal userName As String, ByVal password As String, ByVal defaultDatabase As String)

        _ServerAddress = serverAddress
        _Username = userName
        _Password = password
        _DefaultDatabase = defaultDatabase
        _IsolationLevel = IsolationLevel.Unspecified

        ' prepare the connection string from the supplied parameters
        ConnectionStringBuilder()

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Returns a <see cref="System.Exception"/> class object if the last retrieved data call invoked by this IDO connection
    ''' resulted in an error, for example; <see cref="System.Data.DataException"/> or a <see cref="System.Data.OleDb.OleDbException"/>.
    ''' Returns nothing if the last retrieved data call was successful.
    ''' </summary>
    Public Overloads ReadOnly Property LastException() As Exception Implements IDO.LastException
        Get
            Return InternalLastException
        End Get
    End Property

    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            ' A null password is stored as Nothing, and the builder then leaves Password out.
            If value Is Nothing Then
                _Password = Nothing
            Else
                _Password = value
            End If
            ConnectionStringBuilder()
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _Username
        End Get
        Set(ByVal value As String)
            ' A null user name is stored as "", so after a set the getter never returns
            ' Nothing.
            If value Is Nothing Then
                _Username = ""
            Else
                _Username = value
            End If
            ConnectionStringBuilder()
        End Set
    End Property

    Public Property IsolationLevel() As IsolationLevel Implements IDO.IsolationLevel
        Get
            Return _IsolationLevel
        End Get
        Set(ByVal value As IsolationLevel)
            _IsolationLevel = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ' prepares a new valid connection string for use in this class
    Private Sub ConnectionStringBuilder()

        ConnectionString = "Provider=sqloledb;Data Source=" & _ServerAddress
        If _DefaultDatabase.Length <> 0 Then ConnectionString &= ";Database=" & _DefaultDatabase
        If _Username IsNot Nothing AndAlso _Username.Trim.Length <> 0 Then ConnectionString &= ";User Id=" & _Username
        If _Password IsNot Nothing AndAlso _Password.Trim.Length <> 0 Then ConnectionString &= ";Password=" & _Password

    End Sub

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Opens a separate connection only for the check and disposes it before returning.
    ''' </summary>
    Public Function ConnectionValid() As Boolean Implements IDO.ConnectionValid

        Dim dbc As New OleDbConnection(ConnectionString)
        Dim valid As Boolean = InternalConnectionValid(dbc)
        dbc.Dispose()
        Return valid

    End Function

    ''' <summary>
    ''' Wraps the single statement in a one-element array so both overloads run through the same
    ''' path.
    ''' </summary>
    Public Overloads Function Execute(ByVal sql As String) As Boolean Implements IDO.Execute

        Dim arr(0) As String
        arr(0) = sql
        Return Execute(arr)

    End Function

    Public Overloads Function Execute(ByVal sql() As String) As Boolean Implements IDO.Execute

        Dim dbc As New OleDbConnection(ConnectionString)
        Dim cmd As New OleDbCommand
        ' No transaction is passed: InternalExecute opens the connection and begins its own, so
        ' the IsolationLevel property has no effect here.
        Dim result As Boolean
        Try
            result = InternalExecute(sql, dbc, cmd, Nothing)
        Finally
            dbc.Dispose()
            cmd.Dispose()
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Returns a <see cref="DOResult"/> object containing the specified source data on the given SQL statement,
    ''' using the internally stored connection parameters for connecting to the database.
    ''' </summary>
    <CLSCompliant(False)> _
    Public Overloads Function GetData(ByVal sql As String) As DOResult Implements IDO.GetData

        ' A new connection and adapter are created on every call. This method does not dispose
        ' either of them.
        Dim oleConn As OleDbConnection
        Dim oleDA As OleDbDataAdapter
        Try
            oleConn = New OleDbConnection(ConnectionString)
            oleDA = New OleDbDataAdapter(sql, oleConn)
        Catch ex As Exception When CatchExceptions
            Return InternalProviderFailed(ex)
        End Try
        Return InternalGetData(oleConn, oleDA)

    End Function

    ''' <summary>
    ''' Returns a <see cref="System.Boolean"/> value indicating whether or not the specified source data on the given SQL statement was successfully converted into a Comma Separated Values (.CSV) file.
    ''' </summary>
    Public Overloads Function GetDataToCsv(ByVal sql As String, ByVal csvFilePath As String) As Boolean Implements IDO.GetDataToCsv

        Dim oleConn As New OleDbConnection(ConnectionString)
        Dim oleDA As New OleDbDataAdapter(sql, oleConn)
        Return InternalGetDataToCsv(oleConn, oleDA, csvFilePath)

    End Function

    ''' <summary>
    ''' Returns a <see cref="System.Boolean"/> value indicating whether or not the specified source data on the given SQL statement was successfully converted into a eXtensible Markup Language (.XML) file.
    ''' </summary>
    Public Overloads Function GetDataToXml(ByVal sql As String, ByVal xmlFilePath As String, ByVal writeSchema As Boolean) As Boolean Implements IDO.GetDataToXml

        Dim oleConn As New OleDbConnection(ConnectionString)
        Dim oleDA As New OleDbDataAdapter(sql, oleConn)
        Return InternalGetDataToXml(oleConn, oleDA, xmlFilePath, writeSchema)

    End Function

#End Region

#Region "Delegates and overrides"

    Public Function InternalCloseConnection() As Boolean Implements IDO.InternalCloseConnection

    End Function

    Public Function InternalOpenConnection() As Boolean Implements IDO.InternalOpenConnection

    End Function

#End Region

End Class
