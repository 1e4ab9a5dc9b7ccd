Imports Microsoft.VisualBasic

Namespace Tools
    ''' <summary>
    ''' Registry handles access to windows registry for basic data types. (String, Int32)
    ''' </summary>
    ''' <remarks>A general purpose registry editor - for user and local machine hives.</remarks>
    Public NotInheritable Class Registry

        ''' <summary>
        ''' Private constructor. The class holds only shared members.
        ''' </summary>
        Private Sub New()
        End Sub

#Region "User Hives"
        ''' <summary>
        ''' Set path to User registry hive
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <remarks>Recursively creates the key path -- works like mkdir: if it exists, that's ok.</remarks>
        Public Shared Sub SetUserRegPath(ByVal HivePath As String)
            ' Creates each missing level of the path and leaves existing ones unchanged. It needs
            ' write access to HKEY_CURRENT_USER and throws on a Nothing path.
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(HivePath)
        End Sub

        ''' <summary>
        ''' Check to see if Path is present at the User level.
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <returns>True if key path exists at the user level, False if it does not.</returns>
        Public Shared Function CheckUserPath(ByVal HivePath As String) As Boolean
            ' Opens read-only and closes the key again. Nothing means the path is absent, while
            ' missing read permission throws instead of returning False.
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(HivePath)
                If Found Is Nothing Then
                    Return False
                Else
                    Return True
                End If
            End Using
        End Function

        ''' <summary>
        ''' Get the data from the current register location
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <param name="Key">Name of key requested.</param>
        ''' <param name="DefaultValue">Supplied default value. Somewhat required when retrieving ints. May also be an empty string if the key is not expected to exist (Unless, you are getting an Integer, then you must specify this parameter!)</param>
        ''' <returns><b>Object</b> (No need to convert)</returns>
        ''' <remarks>Recursively creates the key path -- works like mkdir: if it exists, that's ok.</remarks>
        Public Shared Function GetUserRegValue(ByVal HivePath As String, _
                        ByVal Key As String, ByVal DefaultValue As Object) As Object
            ' A read has a side effect: if the path is absent, it is created empty, so later
            ' CheckUserPath calls return True.
            Dim Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(HivePath)
            If Found Is Nothing Then
                Found = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(HivePath)
            End If
            ' Returns DefaultValue when the value name is absent. Otherwise the type follows the
            ' registry kind: a DWORD comes back as Integer, a string as String, and a multi-string
            ' as String(). The key is closed again.
            Using Found
                Return Found.GetValue(Key, DefaultValue)
            End Using
        End Function

        ''' <summary>
        ''' Get a key list from the specified path
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <returns>String Array if there are keys present in that path, Otherwise null</returns>
        ''' <remarks>Seeing a null value indicates the key path is empty. On the other hand, seeing a key with subkeys simply returns the subkeys of THAT key -- for simplicity.</remarks>
        Public Shared Function GetUserRegKeyList(ByVal HivePath As String) As String()
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(HivePath)
                If Found Is Nothing Then Return Nothing
                ' Returns value names, not subkeys. Nothing means only that the path is missing; an
                ' existing key with no values gives an empty array.
                Return Found.GetValueNames
            End Using
        End Function

        ''' <summary>
        ''' Get a key folder list from the specified path
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <returns>String Array if there are keys present in that path, Otherwise null</returns>
        ''' <remarks>Seeing a null value array indicates the key path is empty. On the other hand, seeing a folder with subfolders simply returns the subkey folders of THAT folder -- for simplicity.</remarks>
        Public Shared Function GetUserRegFolderList(ByVal HivePath As String) As String()
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(HivePath)
                If Found Is Nothing Then Return Nothing
                ' Returns subkey names. As above, an existing key with no subkeys gives an empty
                ' array, not Nothing.
                Return Found.GetSubKeyNames
            End Using
        End Function

        ''' <summary>
        ''' Sets the value of a user registry key. Cannot be used to edit journaled keys :(
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <param name="Key">Name of key requested.</param>
        ''' <param name="Value">Any object (will maintain type if tracked data type -- 
        ''' if saving a failed conversion, you cast it to an Int32 first, then pass it here).</param>
        ''' <remarks>The key path must already exist.</remarks>
        Public Shared Sub SetUserRegValue(ByVal HivePath As String, _
            ByVal Key As String, ByVal Value As Object)
            ' OpenSubKey returns Nothing for a missing path, and the call then throws
            ' NullReferenceException, so SetUserRegPath must run first. SetValue picks the kind
            ' from the runtime type: Integer becomes DWORD, String becomes a string, and other
            ' types are stored as their ToString text. Closing the key writes the value out.
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(HivePath, True)
                Found.SetValue(Key, Value)
            End Using
        End Sub
#End Region

#Region "Machine Hives"
        ''' <summary>
        ''' Set path to Local Machine registry hive
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <remarks>Recursively creates the key path -- works like mkdir: if it exists, that's ok.</remarks>
        Public Shared Sub SetMachineRegPath(ByVal HivePath As String)
            ' Writing under HKEY_LOCAL_MACHINE needs administrative rights. A 32-bit process on
            ' 64-bit Windows is redirected to the WOW6432Node view.
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey(HivePath)
        End Sub

        ''' <summary>
        ''' Check to see if Path is present at the Machine level.
        ''' </summary>
        ''' <returns>True if key path exists at the machine level, False if it does not.</returns>
        Public Shared Function CheckMachinePath(ByVal HivePath As String) As Boolean
            ' Same rules as CheckUserPath, against HKEY_LOCAL_MACHINE and its redirected view.
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(HivePath)
                If Found Is Nothing Then
                    Return False
                Else
                    Return True
                End If
            End Using
        End Function

        ''' <summary>
        ''' Get the data from the current register location
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <param name="Key">Name of key requested.</param>
        ''' <param name="DefaultValue">Supplied default value. Somewhat required when retrieving ints. May also be an empty string if the key is not expected to exist (Unless, you are getting an Integer, then you must specify this parameter!)</param>
        ''' <returns><b>Object</b> (No need to convert)</returns>
        ''' <remarks>Recursively creates the key path -- works like mkdir: if it exists, that's ok.</remarks>
        Public Shared Function GetMachineRegValue(ByVal HivePath As String, _
                        ByVal Key As String, ByVal DefaultValue As Object) As Object
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey(HivePath) Is Nothing Then
                ' Creating a missing machine path needs administrative rights. Without them the
                ' path stays absent and the default value is returned.
                Try
                    Microsoft.Win32.Registry.LocalMachine.CreateSubKey(HivePath)
                Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is Security.SecurityException
                    Return DefaultValue
                End Try
            End If
            Return Microsoft.Win32.Registry.LocalMachine.OpenSubKey(HivePath).GetValue(Key, DefaultValue)
        End Function

        ''' <summary>
        ''' Get a key list from the specified path
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <returns>String Array if there are keys present in that path, Otherwise null</returns>
        ''' <remarks>Seeing a null indicates the key path is empty. On the other hand, seeing a key with subkeys simply returns the subkeys of THAT key -- for simplicity.</remarks>
        Public Shared Function GetMachineRegKeyList(ByVal HivePath As String) As String()
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(HivePath)
                If Found Is Nothing Then Return Nothing
                ' Value names only. An empty array means the key exists but has no values.
                Return Found.GetValueNames
            End Using
        End Function

        ''' <summary>
        ''' Get a key folder list from the specified path
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <returns>String Array if there are keys present in that path, Otherwise null</returns>
        ''' <remarks>Seeing a null value array indicates the key path is empty. On the other hand, seeing a folder with subfolders simply returns the subkey folders of THAT folder -- for simplicity.</remarks>
        Public Shared Function GetMachineRegFolderList(ByVal HivePath As String) As String()
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(HivePath)
                If Found Is Nothing Then Return Nothing
                ' Subkey names only. An empty array means the key exists but has no subkeys.
                Return Found.GetSubKeyNames
            End Using
        End Function

        ''' <summary>
        ''' Sets the value of a machine-based registry key.
        ''' </summary>
        ''' <param name="HivePath">Path from root to this key.</param>
        ''' <param name="Key">Name of key requested.</param>
        ''' <param name="Value">Any object (will maintain type if tracked data type -- 
        ''' if saving a failed conversion, you cast it to an Int32 first, then pass it here).</param>
        ''' <remarks>The key path must already exist.</remarks>
        Public Shared Sub SetMachineRegValue(ByVal HivePath As String, _
                   ByVal Key As String, ByVal Value As Object)
            ' Needs an existing path and write rights to it. The type rules of SetUserRegValue
            ' apply. Closing the key writes the value out.
            Using Found As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(HivePath, True)
                Found.SetValue(Key, Value)
            End Using
        End Sub
#End Region

    End Class

End Namespace
