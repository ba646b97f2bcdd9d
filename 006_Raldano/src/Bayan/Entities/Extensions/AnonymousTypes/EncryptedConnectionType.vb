' Represents an encrypted connection option as a numeric code and a display name; GetAll supplies
' the fixed options.
Namespace Bayan.Entities.Extensions.AnonymousTypes

    Public Class EncryptedConnectionType
        ''' <summary>
        ''' Held as text even though it is set and read as Integer, so each value is converted on
        ''' write and again on read.
        ''' </summary>
        Private _TypeCode As String
        Private _TypeName As String

        Public ReadOnly Property TypeCode As Integer
            Get
                Return _TypeCode
            End Get
        End Property

        Public ReadOnly Property TypeName As String
            Get
                Return _TypeName
            End Get
        End Property

        Public Sub New(pmTypeCode As Integer, pmTypeName As String)
            Me._TypeCode = pmTypeCode
            Me._TypeName = pmTypeName
        End Sub

        ''' <summary>
        ''' Returns a new list on each call: code 0 for None and code 1 for SSL.
        ''' </summary>
        Public Shared Function GetAll() As List(Of EncryptedConnectionType)
            Dim EncryptedConnectionList As List(Of EncryptedConnectionType) = New List(Of EncryptedConnectionType)

            EncryptedConnectionList.Add(New EncryptedConnectionType("0", "None"))
            EncryptedConnectionList.Add(New EncryptedConnectionType("1", "SSL"))

            Return EncryptedConnectionList
        End Function
    End Class

End Namespace
