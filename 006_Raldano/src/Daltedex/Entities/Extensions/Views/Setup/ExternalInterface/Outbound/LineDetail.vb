' Describes one field of one line in an outbound interface layout, located by line and field
' position, with its value, display value, size, format and padding settings.
Namespace Daltedex.Entities.Extensions.Views.Setup.ExternalInterface.Outbound
Public Class LineDetail
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property InterfaceCode As String
    Public Property LinePosition As Integer
    Public Property FieldPosition As Integer
    Public Property FieldValue As String
    Public Property FieldDisplayValue As String
    ''' <summary>
    ''' FieldSize is nullable, and Nothing means no size is set.
    ''' </summary>
    Public Property FieldSize As Nullable(Of Integer)
    Public Property FieldFormat As String
    Public Property PaddingChar As String
    Public Property RightPadding As Boolean
End Class
End Namespace
