' Provides a fixed list of designations keyed by a numeric ID, with names looked up in a default
' and an alternate culture under the Designations resource type. GetAll builds entries for IDs 1
' and 2 afresh on every call.
#Region "Imports"

Imports Raldano.Bayan.Resources

#End Region

Namespace Bayan.Entities.Extensions.SystemViews
Public Class Designation

#Region "Properties"

    Public Property DesignationID As Integer

    Public Property DesignationName As String

    Public Property DesignationNameAlternate As String

#End Region

    Public Sub New(ByVal DesignationID As Integer, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.Designations
        Me.DesignationID = DesignationID
        Me.DesignationName = ResourceManager.GetResourceValue(pResourceType, "I" & DesignationID.ToString.PadLeft(2, "0"c), DefaultLanguageCultureCode)
        Me.DesignationNameAlternate = ResourceManager.GetResourceValue(pResourceType, "I" & DesignationID.ToString.PadLeft(2, "0"c), AlternateLanguageCultureCode)
    End Sub

    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of Designation)
        Dim pList As New List(Of Designation)
        Dim instance As Designation

        instance = New Designation(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New Designation(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
