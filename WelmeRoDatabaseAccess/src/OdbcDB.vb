' Wraps an ODBC data source for the shared data-access base class. The constructors and the DSN,
' UserName and Password setters rebuild the inherited ConnectionString, and each data call opens a
' fresh OdbcConnection on it and passes the work to the base's Internal helpers. A file DSN yields
' only "FILEDSN=" plus the path, while a named DSN adds UID and PWD when they are not blank.
' Shared methods register Access or SQL Server DSNs under the machine ODBC key named by
' ODBCRegistryPath, and list DSN names from the machine and user keys. No connection is kept
' between calls, so properties can change at any point before the next call.
Imports System.Text
Imports WelmeRo.Tools
Imports System.Windows.Forms

Public Class OdbcDB
    Inherits DOBase
    Implements IDO

#Region "Declarations"

    ''' <summary>
    ''' Holds the DSN name, or the path of a .dsn file when _FileDSN is set.
    ''' </summary>
    Private _DSN As String
    ''' <summary>
    ''' Set only by the constructor, so an instance stays in file-DSN or named-DSN mode for its
    ''' whole life.
    ''' </summary>
    Private _FileDSN As Boolean
    Private _Password As String
    Private _Username As String
    Private _IsolationLevel As System.Data.IsolationLevel

    ''' <summary>
    ''' Shared by every instance and by the shared DSN methods. It is a relative key that must end
    ''' in a backslash because DSN names are appended directly, e.g. "Software\ODBC\ODBC.INI\" &amp;
    ''' "Sales" gives "Software\ODBC\ODBC.INI\Sales".
    ''' </summary>
    Private Shared _ODBCRegPath As String = "Software\ODBC\ODBC.INI\"

#End Region

#Region "Constructors"

    Public Sub New(ByVal dsn As String)
        Me.New(dsn, Nothing, Nothing, False)
    End Sub

    Public Sub New(ByVal dsn As String, ByVal userName As String, ByVal password As String)
        Me.New(dsn, userName, password, False)
    End Sub

    ''' <summary>
    ''' Fields are set first because ConnectionStringBuilder reads them. A null userName is kept as
    ''' Nothing here, unlike in the UserName setter, but either way it is left out of the string.
    ''' </summary>
    Public Sub New(ByVal dsn As String, ByVal userName As String, ByVal password As String, ByVal filedsn As Boolean)

        _FileDSN = filedsn
        _DSN = dsn
        _Username = userName
        _Password = password
        ' Unspecified is the default. No class passes the level on to a transaction.
        _IsolationLevel = IsolationLevel.Unspecified

        ' prepare the connection string from the supplied parameters
        If filedsn = True Then
            ConnectionString = "FILEDSN=" & dsn
        Else
            ConnectionString = "DSN=" & _DSN
            ConnectionStringBuilder()
        End If

    End Sub

#End Region

#Region "Properties"

    Public Shared Property ODBCRegistryPath() As String
        Get
            Return _ODBCRegPath
        End Get
        Set(ByVal value As String)
            _ODBCRegPath = value
        End Set
    End Property

    Public Overloads ReadOnly Property LastException() As Exception Implements IDO.LastException
        Get
            Return InternalLastException
        End Get
    End Property

    Public Property DSN() As String
        Get
            Return _DSN
        End Get
        Set(ByVal value As String)
            ' The string is rebuilt at once so the next call uses the new source; in file-DSN mode
            ' only the path changes.
            _DSN = value

            ' prepare the connection string from the supplied parameters
            If _FileDSN = True Then
                ConnectionString = "FILEDSN=" & DSN
            Else
                ConnectionString = "DSN=" & _DSN
                ConnectionStringBuilder()
            End If
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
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
            ' Nothing becomes "" here, while the Password setter keeps Nothing; in both cases no
            ' credential is emitted.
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

#Region "Public Methods"

    ' prepares a new valid connection string for use in this class
    Private Sub ConnectionStringBuilder()
        ' A file DSN keeps "FILEDSN=" and the path, with no credentials, as the constructor sets it.
        If _FileDSN Then
            ConnectionString = "FILEDSN=" & _DSN
            Return
        End If
        Dim sb As New StringBuilder()
        sb.Append("DSN=" & _DSN)
        ' Whitespace-only values are left out, so _DSN "Sales", user "reader" and password "  "
        ' give "DSN=Sales;UID=reader".
        If _Username IsNot Nothing AndAlso _Username.Trim.Length > 0 Then
            sb.Append(";UID=" & _Username)
        End If
        If _Password IsNot Nothing AndAlso _Password.Trim.Length > 0 Then
            sb.Append(";PWD=" & _Password)
        End If
        ConnectionString = sb.ToString
    End Sub

    Public Function ConnectionValid() As Boolean Implements IDO.ConnectionValid

        ' Opens a throwaway connection only to test it, and disposes it once
        ' InternalConnectionValid has returned.
        Dim dbc As New System.Data.Odbc.OdbcConnection(ConnectionString)
        Dim valid As Boolean = InternalConnectionValid(dbc)
        dbc.Dispose()
        Return valid

    End Function

    Public Function Execute(ByVal sql As String) As Boolean Implements IDO.Execute

        ' Wraps the single statement in a one-element array so both overloads share one path.
        Dim arr(0) As String
        arr(0) = sql
        Return Execute(arr)

    End Function

    Public Function Execute(ByVal sql() As String) As Boolean Implements IDO.Execute

        Dim dbc As New System.Data.Odbc.OdbcConnection(ConnectionString)
        Dim cmd As New System.Data.Odbc.OdbcCommand
        ' No transaction is supplied, only a fresh connection and command; both are disposed once
        ' InternalExecute returns, and its Boolean result is passed through.
        Dim result As Boolean = InternalExecute(sql, dbc, cmd, Nothing)
        dbc.Dispose()
        cmd.Dispose()
        Return result

    End Function

    Public Overloads Function GetData(ByVal sql As String) As DOResult Implements IDO.GetData

        ' Each query gets a new connection and adapter built from the current ConnectionString.
        ' Both are handed to InternalGetData, which produces the DOResult, and they are not
        ' disposed here.
        Dim odbc As New System.Data.Odbc.OdbcConnection(ConnectionString)
        Dim da As New System.Data.Odbc.OdbcDataAdapter(sql, odbc)
        Return InternalGetData(odbc, da)

    End Function

    Public Overloads Function GetDataToCsv(ByVal sql As String, ByVal csvFilePath As String) As Boolean Implements IDO.GetDataToCsv

        ' Same pattern as GetData, but the base writes the rows to csvFilePath and reports success
        ' as a Boolean.
        Dim odbc As New System.Data.Odbc.OdbcConnection(ConnectionString)
        Dim da As New System.Data.Odbc.OdbcDataAdapter(sql, odbc)
        Return InternalGetDataToCsv(odbc, da, csvFilePath)

    End Function

    Public Overloads Function GetDataToXml(ByVal sql As String, ByVal xmlFilePath As String, ByVal writeSchema As Boolean) As Boolean Implements IDO.GetDataToXml

        ' Same pattern again; writeSchema is passed through to decide whether the schema goes into
        ' the XML file.
        Dim odbc As New System.Data.Odbc.OdbcConnection(ConnectionString)
        Dim da As New System.Data.Odbc.OdbcDataAdapter(sql, odbc)
        Return InternalGetDataToXml(odbc, da, xmlFilePath, writeSchema)

    End Function

    ''' <summary>
    ''' Lets the user pick the database file. fileName serves as both label and filter pattern, so
    ''' "*.mdb" gives "MS Access Databases (*.mdb)|*.mdb". CheckFileExists rejects names that do not
    ''' exist, and cancelling returns False before any registry write.
    ''' </summary>
    Public Shared Function CreateMSAccessDSN(ByVal dsn As String, ByVal fileName As String, ByVal dialogTitle As String, Optional ByVal ownerForm As Form = Nothing) As Boolean

        Using dialog As New OpenFileDialog()
            dialog.Title = dialogTitle
            dialog.Filter = "MS Access Databases (" & fileName & ")|" & fileName
            dialog.CheckFileExists = True
            Dim result As DialogResult = dialog.ShowDialog(ownerForm)
            If result <> DialogResult.OK Then Return False
            Return InternalCreateMSAccessDSN(dsn, dialog.FileName)
        End Using

    End Function

    ''' <summary>
    ''' Registers the DSN without a dialog, for callers that already know the file path.
    ''' </summary>
    Public Shared Function CreateMSAccessDSN(ByVal dsn As String, ByVal filePath As String) As Boolean

        Return InternalCreateMSAccessDSN(dsn, filePath)

    End Function

    ''' <summary>
    ''' Writes a system DSN under the machine hive. The name is added to the "ODBC Data Sources"
    ''' list with its driver name, then the DSN key gets its values, and an Engines\Jet subkey gets
    ''' its own.
    ''' </summary>
    Private Shared Function InternalCreateMSAccessDSN(ByVal dsn As String, ByVal filePath As String) As Boolean

        Try

            Registry.SetMachineRegPath(_ODBCRegPath & dsn)
            Registry.SetMachineRegValue(_ODBCRegPath & "ODBC Data Sources", dsn, "Microsoft Access Driver (*.mdb)")

            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "DBQ", filePath)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "Driver", "C:\WINDOWS\System32\odbcjt32.dll")
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "DriverId", 19)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "FIL", "MS Access;")
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "SafeTransactions", 0)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "UID", "")

            Registry.SetMachineRegPath(_ODBCRegPath & dsn & "\Engines\Jet")
            Registry.SetMachineRegValue(_ODBCRegPath & dsn & "\Engines\Jet", "ImplicitCommitSync", "")
            Registry.SetMachineRegValue(_ODBCRegPath & dsn & "\Engines\Jet", "MaxBufferSize", 2048)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn & "\Engines\Jet", "PageTimeout", 5)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn & "\Engines\Jet", "Threads", 3)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn & "\Engines\Jet", "UserCommitSync", "Yes")

        Catch
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Builds a SQL Server system DSN the same way, marked for a trusted connection with no stored
    ''' user; Database is written only when sqlDBName is not empty.
    ''' </summary>
    Public Shared Function CreateSQLServerDSN(ByVal dsn As String, ByVal serverIP As String, Optional ByVal sqlDBName As String = "") As Boolean

        Try

            Registry.SetMachineRegPath(_ODBCRegPath & dsn)
            Registry.SetMachineRegValue(_ODBCRegPath & "ODBC Data Sources", dsn, "SQL Server")

            If sqlDBName.Length <> 0 Then Registry.SetMachineRegValue(_ODBCRegPath & dsn, "Database", sqlDBName)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "Driver", "C:\WINDOWS\System32\sqlsrv32.dll")
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "LastUser", "")
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "Server", serverIP)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "SafeTransactions", 0)
            Registry.SetMachineRegValue(_ODBCRegPath & dsn, "Trusted_Connection", "Yes")

        Catch
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' local reads the list from the current user's hive and system from the machine's; each flag
    ''' left False leaves its array as Nothing.
    ''' </summary>
    Public Shared Function GetDSNList(ByVal local As Boolean, ByVal system As Boolean) As String()

        Dim localList(), systemList() As String
        If system = True Then systemList = Registry.GetMachineRegKeyList(_ODBCRegPath & "ODBC Data Sources")
        If local = True Then localList = Registry.GetUserRegKeyList(_ODBCRegPath & "ODBC Data Sources")
        ' If only one list exists it is returned as is, e.g. local True and system False yields
        ' the user list; both flags False yields Nothing; only when both lists exist are they
        ' merged.
        If systemList Is Nothing Then Return localList
        If localList Is Nothing Then Return systemList
        Return Interaction.ArrayMerge(localList, systemList)
        
    End Function

#End Region

#Region "Delegates and overrides"

    ''' <summary>
    ''' The body is empty, so a call returns False, as InternalOpenConnection does too.
    ''' </summary>
    Public Function InternalCloseConnection() As Boolean Implements IDO.InternalCloseConnection

    End Function

    Public Function InternalOpenConnection() As Boolean Implements IDO.InternalOpenConnection

    End Function

#End Region

End Class
