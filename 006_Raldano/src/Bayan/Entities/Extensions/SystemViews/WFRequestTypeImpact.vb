' Provides the three request impact levels, each with a default-culture and an alternate-culture
' name looked up from the resource manager when the object is built.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews

    ''' <summary>
    ''' Represents a the WFRequestTypeImpact Entity
    ''' </summary>
    Public Class WFRequestTypeImpact
#Region " Properties "
        Public Property ImpactID As Int32
        Public Property ImpactName As String
        Public Property ImpactNameAlternate As String
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Names come from resource type 62 under the key "I" plus the ID padded to two digits, so
        ''' ID 3 uses "I03".
        ''' </summary>
        Public Sub New(ImpactID As Int32, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim RequestImpactResourceType As ResourceType = 62
            Me.ImpactID = ImpactID
            Me.ImpactName = Resources.ResourceManager.GetResourceValue(RequestImpactResourceType, ("I" & CStr(ImpactID).PadLeft(2, "0"c)), DefaultLanguageCultureCode)
            Me.ImpactNameAlternate = Resources.ResourceManager.GetResourceValue(RequestImpactResourceType, ("I" & CStr(ImpactID).PadLeft(2, "0"c)), AlternateLanguageCultureCode)
        End Sub
#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Returns impacts 1, 2 and 3 in that order, making three new objects and six resource
        ''' lookups per call; these are the IDs that WFRequestType.GetAll assigns as
        ''' RequestTypeImpactID.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of WFRequestTypeImpact)
            Dim NewImpactList As New List(Of WFRequestTypeImpact)
            Dim NewImpact As WFRequestTypeImpact

            NewImpact = New WFRequestTypeImpact(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewImpactList.Add(NewImpact)

            NewImpact = New WFRequestTypeImpact(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewImpactList.Add(NewImpact)

            NewImpact = New WFRequestTypeImpact(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            NewImpactList.Add(NewImpact)

            Return NewImpactList
        End Function

#End Region
    End Class


End Namespace
