Imports System.IO
Imports System.Windows.Forms
Namespace Tools
    ''' <summary>
    ''' Helper for various string and array manipulations.
    ''' </summary>
    ''' <remarks>Adds useful methods for array and string handling that I have found useful in the course of my own development experience.</remarks>
    Public NotInheritable Class Interaction

        ''' <summary>
        ''' Private constructor. The class holds only shared members.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Used to combine two arrays of string type.
        ''' </summary>
        ''' <param name="stringArray1">Supply a string array of a set length.</param>
        ''' <param name="stringArray2">Supply a string array of a set length.</param>
        ''' <returns>Array of length: stringArray1 + stringArray2</returns>
        ''' <remarks>Array element type of both stringArray1 and stringArray2 must be consistent.</remarks>
        Public Shared Function ArrayMerge(ByVal stringArray1() As String, _
                                          ByVal stringArray2() As String) As String()
            ' The cast succeeds because the merged array is created with Array1's element type,
            ' here String.
            Return CType(InternalArrayMerge(stringArray1, stringArray2), String())
        End Function

        ''' <summary>
        ''' Used to combine two arrays of object type.
        ''' </summary>
        ''' <param name="objectArray1">Supply an object array of a set length.</param>
        ''' <param name="objectArray2">Supply an object array of a set length.</param>
        ''' <returns>Array of length: objectArray1 + objectArray2</returns>
        ''' <remarks>Array element type of both objectArray1 and objectArray2 must be consistent.</remarks>
        Public Shared Function ArrayMerge(ByVal objectArray1() As Object, _
                       ByVal objectArray2() As Object) As Object()
            Return CType(InternalArrayMerge(objectArray1, objectArray2), Object())
        End Function

        ''' <summary>
        ''' Used to combine two arrays of string type.
        ''' </summary>
        ''' <param name="Array1">Supply an array of a set length.</param>
        ''' <param name="Array2">Supply an object array of a set length.</param>
        ''' <returns>Array of length: Array1 + Array2</returns>
        ''' <remarks>Array element type of both Array1 and Array2 must be consistent.</remarks>
        Private Shared Function InternalArrayMerge(ByVal Array1 As Array, _
            ByVal Array2 As Array) As Array
            If Array1 Is Nothing Then Throw New ArgumentException("Array cannot be nothing.", "Array1")
            If Array2 Is Nothing Then Throw New ArgumentException("Array cannot be nothing.", "Array2")
            ' Only the short type name is compared, not the full type. Arrays of String and Object
            ' do not match, so passing a String() through the Object() overload throws here.
            If Array1.GetType.GetElementType.Name = Array2.GetType.GetElementType.Name Then
                ' The result is a new array and neither input is changed. ArrayMerge({"a","b"},
                ' {"c"}) gives {"a","b","c"}; two empty arrays give an empty array.
                Dim NewArray As Array = Array.CreateInstance(Array1.GetType.GetElementType, _
                    (Array1.Length + Array2.Length))
                Array.Copy(Array1, 0, NewArray, 0, Array1.Length)
                ' The second array starts right after the first: lengths 2 and 3 fill indices 0-1,
                ' then 2-4.
                Array.Copy(Array2, 0, NewArray, Array1.Length, Array2.Length)
                Return NewArray
            Else
                Throw New System.Exception("Both array element types must be consistent.")
            End If
        End Function

        Public Shared Function ResizeArray(ByVal stringArray() As String, _
                        ByVal length As Int32, Optional ByVal anchorDataTop As Boolean = True) As String()
            ' Both typed overloads anchor data at the start by default.
            Return CType(ResizeArray(CType(stringArray, System.Array), length, anchorDataTop), String())
        End Function

        Public Shared Function ResizeArray(ByVal byteArray() As Byte, _
                       ByVal length As Int32, Optional ByVal anchorDataTop As Boolean = True) As Byte()
            Return CType(ResizeArray(CType(byteArray, System.Array), length, anchorDataTop), Byte())
        End Function


        Public Shared Function ResizeArray(ByVal sourceArray As System.Array, _
                    ByVal length As Int32) As Array
            Return ResizeArray(sourceArray, length, True)
        End Function

        Public Shared Function ResizeArray(ByVal sourceArray As System.Array, _
            ByVal length As Int32, ByVal anchorDataTop As Boolean) As System.Array
            Dim NewArray As Array
            ' length must be at least sourceArray.Length. A shorter length makes Array.Copy throw,
            ' and a negative one makes CreateInstance throw, so this only grows or copies.
            NewArray = Array.CreateInstance(sourceArray.GetType.GetElementType, length)
            If anchorDataTop Then
                ' Data keeps its indices. The added slots at the end hold the element default:
                ' Nothing for String, 0 for Byte.
                Array.Copy(sourceArray, NewArray, sourceArray.Length)
            Else
                ' Data is shifted to the end: 3 items into length 5 land at indices 2-4, and slots
                ' 0-1 hold defaults.
                Array.Copy(sourceArray, 0, NewArray, NewArray.Length - sourceArray.Length, sourceArray.Length)
            End If
            Return NewArray
        End Function

        ''' <summary>
        ''' Determines if this application instance is unique. Default ignores current process and sees if an instance of the same applicaiton is running.
        ''' </summary>
        ''' <param name="process">Name of current process. If not supplied, current process name is used.</param>
        ''' <returns>True if there is more than one instance of the process, false otherwise.</returns>
        ''' <remarks>Used to see if the process name is running more than once. This method eliminates the current process from the test. Great for startup.</remarks>
        Public Shared Function CheckPrevAppInstance(Optional ByVal process As Diagnostics.Process = Nothing) As Boolean
            Dim oProcess As Diagnostics.Process
            If process Is Nothing Then
                oProcess = Diagnostics.Process.GetCurrentProcess
            Else
                oProcess = process
            End If
            Dim strModule As String = oProcess.MainModule.ModuleName
            ' The name comes from the main module's file name, so "Tool.exe" is matched as "Tool".
            ' Any other program with the same file name counts too.
            Dim strProcessName As String = IO.Path.GetFileNameWithoutExtension(strModule)
            ' The count includes the process being tested, so True means at least one other
            ' process of that name exists.
            Dim Matching() As Diagnostics.Process = Diagnostics.Process.GetProcessesByName(strProcessName)
            For Each Found As Diagnostics.Process In Matching
                Found.Dispose()
            Next
            ' Only the process fetched here is released; one handed in stays the caller's.
            If process Is Nothing Then oProcess.Dispose()
            If Matching.Length > 1 Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class
End Namespace
