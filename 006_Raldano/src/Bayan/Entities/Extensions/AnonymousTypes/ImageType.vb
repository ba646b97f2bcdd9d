' Lists the supported image formats, each with a code and a name that are set once in the
' constructor and then exposed read-only.
Namespace Bayan.Entities.Extensions.AnonymousTypes
Public Class ImageType

    Private _ImageTypeCode As String
    Private _ImageTypeName As String

    ''' <summary>
    ''' Typed As Object though the field is a String, so callers get an Object and must cast it to
    ''' use it as text.
    ''' </summary>
    Public ReadOnly Property ImageTypeCode As Object
        Get
            Return _ImageTypeCode
        End Get
    End Property
    Public ReadOnly Property ImageTypeName As Object
        Get
            Return _ImageTypeName
        End Get
    End Property

    Public Sub New(ByVal pmTypeCode As String, ByVal pmTypeName As String)
        Me._ImageTypeCode = pmTypeCode
        Me._ImageTypeName = pmTypeName
    End Sub

    ''' <summary>
    ''' Builds a new list with four entries on every call, so a caller can change its copy without
    ''' affecting later calls.
    ''' </summary>
    Public Shared Function GetAll() As List(Of ImageType)
        Dim vmItems As New List(Of ImageType)

        vmItems.Add(New ImageType("BMP", "BMP"))
        vmItems.Add(New ImageType("JPEG", "JPEG"))
        vmItems.Add(New ImageType("GIF", "GIF"))
        vmItems.Add(New ImageType("PNG", "PNG"))

        Return vmItems
    End Function

End Class
End Namespace
