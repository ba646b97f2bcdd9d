' Provides a fixed list of ten discrepancy types identified by number, each with names in two
' cultures and an Added flag. The constructor derives a resource key from the ID and looks up both
' names under the DiscrepancyTypes resource type. GetAll then sets Added on each new object before
' adding it to the list, which is rebuilt on every call.
#Region "Imports"

Imports Raldano.Bayan.Resources

#End Region

Namespace Bayan.Entities.Extensions.SystemViews
Public Class DiscrepancyType

#Region "Properties"

    Public Property DiscrepancyTypeID As Integer

    Public Property DiscrepancyTypeName As String

    Public Property DiscrepancyTypeNameAlternate As String

    ''' <summary>
    ''' The constructor does not set this, so it defaults to False; GetAll sets it explicitly for
    ''' every entry.
    ''' </summary>
    Public Property Added As Boolean

#End Region

    Public Sub New(ByVal DiscrepancyTypeID As Integer, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.DiscrepancyTypes
        Me.DiscrepancyTypeID = DiscrepancyTypeID
        Me.DiscrepancyTypeName = ResourceManager.GetResourceValue(pResourceType, "I" & DiscrepancyTypeID.ToString.PadLeft(2, "0"c), DefaultLanguageCultureCode)
        Me.DiscrepancyTypeNameAlternate = ResourceManager.GetResourceValue(pResourceType, "I" & DiscrepancyTypeID.ToString.PadLeft(2, "0"c), AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Returns IDs 1 to 10 in ascending order. IDs 1 to 4 have Added set to False and IDs 5 to 10
    ''' have it set to True, so filtering on the flag splits the list into those two runs.
    ''' </summary>
    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of DiscrepancyType)
        Dim pList As New List(Of DiscrepancyType)
        Dim instance As DiscrepancyType

        instance = New DiscrepancyType(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = False
        pList.Add(instance)

        instance = New DiscrepancyType(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = False
        pList.Add(instance)

        instance = New DiscrepancyType(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = False
        pList.Add(instance)

        instance = New DiscrepancyType(4, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = False
        pList.Add(instance)

        instance = New DiscrepancyType(5, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = True
        pList.Add(instance)

        instance = New DiscrepancyType(6, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = True
        pList.Add(instance)

        instance = New DiscrepancyType(7, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = True
        pList.Add(instance)

        instance = New DiscrepancyType(8, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = True
        pList.Add(instance)

        instance = New DiscrepancyType(9, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = True
        pList.Add(instance)

        instance = New DiscrepancyType(10, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.Added = True
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
