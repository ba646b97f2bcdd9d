' Provides the four vacation cost modes, codes 1 to 4, each with a name in a default and an
' alternate culture. GetAll passes the codes as strings. The constructor derives the resource key
' from the code, then looks it up once per culture under the cost-mode resource type.
Imports Raldano.Bayan
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class VacationCostMode
		Public Property CostModeCode As String
		Public Property CostModeName As String
		Public Property CostModeNameAlternate As String
		Public Sub New(ByVal CostModeCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			Dim ResourceType As ResourceType = Resources.ResourceType.TKCostMode
			Me.CostModeCode = CostModeCode
			' The code is padded on the left to two characters and prefixed with I, so "1" becomes
			' key I01, while the stored CostModeCode stays the unpadded "1".
			Me.CostModeName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + CostModeCode.PadLeft(2, "0"), DefaultLanguageCultureCode)
			Me.CostModeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + CostModeCode.PadLeft(2, "0"), AlternateLanguageCultureCode)
		End Sub
		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of VacationCostMode)
			Dim items As New List(Of VacationCostMode)
			Dim recordToAdd As VacationCostMode

			recordToAdd = New VacationCostMode("1", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New VacationCostMode("2", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New VacationCostMode("3", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New VacationCostMode("4", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			Return items
		End Function
	End Class

End Namespace
