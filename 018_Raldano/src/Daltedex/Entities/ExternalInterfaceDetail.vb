' Describes one field of an external interface's export layout, placed by LinePosition and
' FieldPosition within a LineType, with its value, optional size, format and padding. Rows belong
' to the ExternalInterface reached through the navigation property.
Namespace Daltedex.Entities
    Public Class ExternalInterfaceDetail

#Region "Properties"

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property InterfaceCode As String

        Public Property LinePosition As Integer

        Public Property LineType As String

        Public Property FieldPosition As Integer

        Public Property FieldValue As String

        ''' <summary>
        ''' Nullable, so Nothing means no size is given for the field.
        ''' </summary>
        Public Property FieldSize As Nullable(Of Integer)

        Public Property FieldFormat As String

        ''' <summary>
        ''' Held as a String, so nothing here limits it to one character.
        ''' </summary>
        Public Property PaddingChar As String

        ''' <summary>
        ''' Starts False, the same as the Boolean default.
        ''' </summary>
        Public Property IsPaddingRight As Boolean = False

#End Region

#Region "Navigation Properties"

        Public Overridable Property ExternalInterface As ExternalInterface

#End Region

    End Class
End Namespace
