Imports System.Reflection
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing

Namespace Tools
    ''' <summary>
    ''' I have used the resource handler as a simplified mechanism to embed resources within an assembly. 
    ''' </summary>
    ''' <remarks>These methods are simple enough to use from any application that embeds resources in its assemblies.</remarks>
    Public NotInheritable Class ResourceHandling

        ''' <summary>
        ''' Private constructor. The class holds only shared members.
        ''' </summary>
        Private Sub New()
        End Sub


        ''' <summary>
        ''' Get a list of assembly embedded resources
        ''' </summary>
        ''' <param name="fromAssembly">Assembly to be inspected for embedded resources.</param>
        ''' <returns>String array of embedded resource names.</returns>
        ''' <remarks>Useful for the identification of what assets are available as part of an assembly.</remarks>
        Public Shared Function GetEmbeddedResourceList(ByVal fromAssembly As Assembly) As String()
            If fromAssembly Is Nothing Then Throw New ArgumentNullException("fromAssembly")
            ' These are the exact manifest names that namespacePath must match in the methods
            ' below.
            Return fromAssembly.GetManifestResourceNames
        End Function

        ''' <summary>
        ''' Get image resource from the assembly
        ''' </summary>
        ''' <param name="namespacePath">Path within the assembly to find the specified resource. Ex: Namespace.Folder.Folder.ImageFilename</param>
        ''' <param name="fromAssembly">Assembly object</param>
        ''' <returns>System.Drawing.Image</returns>
        ''' <remarks>Used for retrieval of a generic image resource from within an assembly.</remarks>
        Public Shared Function GetResourceImage(ByVal namespacePath As String, _
            ByVal fromAssembly As Assembly) As System.Drawing.Image
            If fromAssembly Is Nothing Then Throw New ArgumentNullException("fromAssembly")
            ' An unknown name gives a Nothing stream, and FromStream then throws. The stream is
            ' left open, which Image.FromStream needs for as long as the image lives.
            Return Image.FromStream(fromAssembly.GetManifestResourceStream(namespacePath))
        End Function

        ''' <summary>
        ''' Get an icon resource from the assembly
        ''' </summary>
        ''' <param name="namespacePath">Path within the assembly to find the specified resource. Ex: Namespace.Folder.Folder.ImageFilename</param>
        ''' <param name="fromAssembly">Assembly object</param>
        ''' <returns>System.Drawing.Icon</returns>
        ''' <remarks>System.Drawing.Icon object type use.</remarks>
        Public Shared Function GetResourceIcon(ByVal namespacePath As String, _
            ByVal fromAssembly As Assembly) As System.Drawing.Icon
            If fromAssembly Is Nothing Then Throw New ArgumentNullException("fromAssembly")
            ' An unknown name gives a Nothing stream, and the Icon constructor then throws.
            Return New Icon(fromAssembly.GetManifestResourceStream(namespacePath))
        End Function

        ''' <summary>
        ''' Get a sound resource from the assembly
        ''' </summary>
        ''' <param name="namespacePath">Path within the assembly to find the specified resource. Ex: Namespace.Folder.Folder.ImageFilename</param>
        ''' <param name="fromAssembly">Assembly object</param>
        ''' <returns>Array of System.Byte type</returns>
        ''' <remarks>Returns a byte array, which My.Computer.Audio.Play takes as it is.</remarks>
        Public Shared Function GetResourceSound(ByVal namespacePath As String, _
            ByVal fromAssembly As Assembly) As System.Byte()
            If fromAssembly Is Nothing Then Throw New ArgumentNullException("fromAssembly")
            ' An unknown name gives Nothing here, and s.Length then throws NullReferenceException.
            Dim s As Stream = fromAssembly.GetManifestResourceStream(namespacePath)
            ' The buffer is sized to the whole resource. CInt throws OverflowException for a
            ' resource over Integer.MaxValue bytes.
            Dim b() As Byte = CType(Array.CreateInstance(GetType(Byte), CInt(s.Length)), Byte())
            s.Read(b, 0, CInt(s.Length))
            s.Close()
            Return b
        End Function

    End Class
End Namespace
