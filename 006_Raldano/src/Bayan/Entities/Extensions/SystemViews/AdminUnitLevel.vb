Namespace Bayan.Entities.Extensions.SystemViews
''' <summary>
''' Names of one administrative unit level in a default culture and an alternate culture.
''' </summary>
Public Class AdminUnitLevel


    Public Property LevelNumber As Integer
    Public Property LevelName As String
    Public Property LevelNameAlternate As String

    Sub New(LevelNumber As Integer, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
        Dim lResourceType As Resources.ResourceType
        lResourceType = Raldano.Bayan.Resources.ResourceType.AdminUnitLevel
        Me.LevelNumber = LevelNumber

        ' The resource key is "I" plus the level number padded to two digits, so level 3 uses
        ' "I03". The same key is looked up in each culture.
        Me.LevelName = Resources.ResourceManager.GetResourceValue(lResourceType, "I" & LevelNumber.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)

        Me.LevelNameAlternate = Resources.ResourceManager.GetResourceValue(lResourceType, "I" & LevelNumber.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)

    End Sub


    Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of AdminUnitLevel)
        Dim lList As List(Of AdminUnitLevel)
        lList = New List(Of AdminUnitLevel)
        Dim lLevel As AdminUnitLevel
        ' Builds exactly levels 1 to 3, in ascending order.
        For Level As Integer = 1 To 3
            lLevel = New AdminUnitLevel(Level, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lList.Add(lLevel)
        Next
        Return lList
    End Function

End Class
End Namespace
