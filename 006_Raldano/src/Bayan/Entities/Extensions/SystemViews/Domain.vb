' Provides a fixed list of domains identified by number, each with names in two cultures, a
' SystemCode and a DesignationID. The constructor builds the resource key from the ID and looks up
' both names under the Domains resource type. GetAll then sets the two numeric links on each new
' object.
#Region "Imports"

Imports Raldano.Bayan.Resources

#End Region

Namespace Bayan.Entities.Extensions.SystemViews
Public Class Domain
#Region "Properties"

    Public Property DomainID As Integer

    Public Property DomainName As String

    Public Property DomainNameAlternate As String

    Public Property SystemCode As Integer

    Public Property DesignationID As Integer

#End Region

    Public Sub New(ByVal DomainID As Integer, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.Domains
        Me.DomainID = DomainID
        Me.DomainName = ResourceManager.GetResourceValue(pResourceType, "I" & DomainID.ToString.PadLeft(2, "0"c), DefaultLanguageCultureCode)
        Me.DomainNameAlternate = ResourceManager.GetResourceValue(pResourceType, "I" & DomainID.ToString.PadLeft(2, "0"c), AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Both domains get SystemCode 1. Their DesignationID values, 1 and 2, match the two IDs that
    ''' Designation.GetAll produces, so these lists must change together.
    ''' </summary>
    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of Domain)
        Dim pList As New List(Of Domain)
        Dim instance As Domain

        instance = New Domain(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.SystemCode = 1
        instance.DesignationID = 1
        pList.Add(instance)

        instance = New Domain(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.SystemCode = 1
        instance.DesignationID = 2
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
