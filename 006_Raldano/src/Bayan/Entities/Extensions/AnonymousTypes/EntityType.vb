' Pairs an entity code with its localized name from the Entities resources; GetAll makes one entry
' per resource key.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.AnonymousTypes

    Public Class EntityType
        Public Property EntityCode As String
        Public Property EntityName As String

        Public Sub New()

        End Sub

        Public Sub New(pmEntityCode As String)
            Me.EntityCode = pmEntityCode

            Dim EntitiesResourceType As ResourceType = ResourceType.Entities

            ' The Property code is looked up under the key PropertyEntity; every other code is
            ' used as the key unchanged.
            If pmEntityCode = "Property" Then
                Me.EntityName = ResourceManager.GetResourceValue(EntitiesResourceType, pmEntityCode + "Entity", Nothing)
            Else
                Me.EntityName = ResourceManager.GetResourceValue(EntitiesResourceType, pmEntityCode, Nothing)
            End If

        End Sub

        Public Shared Function GetAll() As List(Of EntityType)
            Dim EntityList As List(Of EntityType) = New List(Of EntityType)
            Dim ResourceManager As ResourceManager = New ResourceManager()
            Dim EntitiesResourceManager As ResourceType = ResourceType.Entities

            For Each Entity As KeyValuePair(Of String, String) In ResourceManager.GetKeyValuePairsList(Of String)(EntitiesResourceManager)
                ' PropertyEntity maps back to Property; other keys pass through CInt, so "007"
                ' becomes "7" and a non-numeric key throws. The name then comes from the
                ' constructor's lookup.
                Dim EntityType As New EntityType(If(Entity.Key.ToString = "PropertyEntity", "Property", CStr(CInt(Entity.Key.ToString))))
                EntityList.Add(EntityType)
            Next

            Return EntityList
        End Function

    End Class

End Namespace
