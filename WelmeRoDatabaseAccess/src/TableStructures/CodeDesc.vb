' Pairs a code, held as Object so it can be a number or text, with its description; StaticCodeDesc
' keeps one per table row. As a Structure it is copied on assignment, so editing a copy leaves the
' cached entry unchanged.
Namespace TableStructures
Public Structure CodeDesc
    Private _Code As Object
    Private _Desc As String

    Public Sub New(ByVal code As Object, ByVal desc As String)
        _Code = code
        _Desc = desc
    End Sub

    Public Property Code() As Object
        Get
            Return _Code
        End Get
        Set(ByVal Value As Object)
            _Code = Value
        End Set
    End Property

    Public Property Desc() As String
        Get
            Return _Desc
        End Get
        Set(ByVal Value As String)
            _Desc = Value
        End Set
    End Property
End Structure
End Namespace
