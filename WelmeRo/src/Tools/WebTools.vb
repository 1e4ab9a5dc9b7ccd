Imports System.Web

Namespace Tools
    ''' <summary>
    ''' A collection of tools for use in managing Web Applications and Web Services.
    ''' </summary>
    ''' <remarks>This is not an exhaustive library, rather it is a collection of methods that I have found comntinuously useful when developing web solutions which require logic.</remarks>
    Public NotInheritable Class WebTools
        ''' <summary>
        ''' Private constructor. The class holds only shared members.
        ''' </summary>
        Private Sub New()
        End Sub


        ''' <summary>
        ''' Return a string which represents the relative URL to the file specified from the Physical path supplied
        ''' </summary>
        ''' <param name="physicalPath">Physical Path to an item (like a file) within a website that needs to be translated to a URL that may be represented by the web service having invoked the method. I have found this handy for going from physical to Html Urls for browser-based delivery.</param>
        ''' <returns>String containing Relative URL representation of the item for use publicly.</returns>
        ''' <remarks></remarks>
        Public Shared Function MapToRawUrl(ByVal physicalPath As String) As String
            Return MapToRawUrl(physicalPath, True)
        End Function

        ''' <summary>
        ''' Return a string which represents the relative or absolute URL to the file specified from the Physical path supplied
        ''' </summary>
        ''' <param name="physicalPath">Physical Path to an item (like a file) within a website that needs to be translated to a URL that may be represented by the web service having invoked the method. I have found this handy for going from physical to Html Urls for browser-based delivery.</param>
        ''' <param name="isRelative">Relative Url (defaults to true). Set to false if you want an absolute Url.</param>
        ''' <returns>The Relative or Absolute URL representation of the requested item.</returns>
        ''' <remarks>I have found this handy for going from physical to Html Urls for browser-based delivery.</remarks>
        Public Shared Function MapToRawUrl(ByVal physicalPath As String, _
                    ByVal isRelative As Boolean) As String
            If physicalPath Is Nothing Then Throw New ArgumentNullException("physicalPath")
            Dim BasePath As String
            If isRelative = True Then
                ' Needs a current request. Outside one, HttpContext.Current is Nothing and this
                ' throws NullReferenceException.
                BasePath = HttpContext.Current.Server.MapPath("~")
                If BasePath.EndsWith("\") Or BasePath.EndsWith("/") Then
                    ' The trailing separator is removed so the remainder keeps its leading slash.
                    ' Root C:\Sites\App\ with path C:\Sites\App\img\a.png gives "~/img/a.png".
                    BasePath = BasePath.Substring(0, BasePath.Length - 1)
                End If
                ' Replace is case-sensitive and removes every occurrence of the root. A path
                ' outside the root is not rejected; it only has its backslashes turned into
                ' slashes.
                MapToRawUrl = String.Format("~{0}", physicalPath.Replace(BasePath, "").Replace("\", "/"))
            Else
                BasePath = HttpContext.Current.Server.MapPath("~")
                If BasePath.EndsWith("\") Or BasePath.EndsWith("/") Then
                    BasePath = BasePath.Substring(0, BasePath.Length - 1)
                End If
                MapToRawUrl = String.Format("http://{0}", HttpContext.Current.Request.Url.Authority & _
                    HttpContext.Current.Request.ApplicationPath.TrimEnd("/"c) + physicalPath.Replace(BasePath, "").Replace("\", "/"))
            End If
        End Function


    End Class
End Namespace
