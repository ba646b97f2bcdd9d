Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions.AnonymousTypes

    ''' <summary>
    ''' An entity's code and its display name, as the Bayan line's EntityType; the name is read from
    ''' the entity types resource.
    ''' </summary>
    Public Class EntityType
        Public Property EntityCode As String
        Public Property EntityName As String

        Public Sub New()

        End Sub

        Public Sub New(pmEntityCode As String)
            Me.EntityCode = pmEntityCode

            ' The "Property" code is stored under the resource key "PropertyEntity". Every other
            ' code is its own key.
            If pmEntityCode = "Property" Then
                Me.EntityName = ResourceManager.GetResourceValue(ResourceType.EntityTypes, pmEntityCode + "Entity", Nothing)
            Else
                Me.EntityName = ResourceManager.GetResourceValue(ResourceType.EntityTypes, pmEntityCode, Nothing)
            End If

        End Sub

    End Class

End Namespace
