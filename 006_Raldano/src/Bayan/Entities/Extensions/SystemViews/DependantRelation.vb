' Builds a fixed list of dependant relations, each holding a short code and its names in a default
' and an alternate culture. GetAll passes each code to the constructor, which looks up both names
' under the DependantRelations resource type with the code as the key. The list is rebuilt on
' every call.
#Region "Imports"

Imports Raldano.Bayan.Resources

#End Region

Namespace Bayan.Entities.Extensions.SystemViews
Public Class DependantRelation
#Region "Properties"
    Public Property DependantRelationCode As String
    Public Property DependantRelationName As String
    Public Property DependantRelationNameALternate As String
#End Region

    Public Sub New(ByVal DependantRelationCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.DependantRelations
        Me.DependantRelationCode = DependantRelationCode
        Me.DependantRelationName = ResourceManager.GetResourceValue(pResourceType, DependantRelationCode, DefaultLanguageCultureCode)
        Me.DependantRelationNameALternate = ResourceManager.GetResourceValue(pResourceType, DependantRelationCode, AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Returns five entries in the order B, C, O, P, S. These are the same codes that
    ''' DependantType.GetAll assigns to its DependantRelationCode property, so removing one here
    ''' leaves dependant types pointing at a code that is no longer listed.
    ''' </summary>
    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of DependantRelation)
        Dim pList As New List(Of DependantRelation)
        Dim instance As DependantRelation

        instance = New DependantRelation("B", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DependantRelation("C", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DependantRelation("O", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DependantRelation("P", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DependantRelation("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
