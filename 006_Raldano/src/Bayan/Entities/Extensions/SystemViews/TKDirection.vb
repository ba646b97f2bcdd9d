' Builds the fixed list of direction codes A, B, E and X, each paired with a display name in a
' default and an alternate culture. GetAll creates one instance per code. The constructor fetches
' both names from the resource manager, using the raw code as the key under the direction resource
' type. Adding a code means adding a line to GetAll and a resource entry for each culture.
Imports Raldano.Bayan
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews

	Public Class TKDirection
		Public Property TKDirectionCode As String
		Public Property TKDirectionName As String
		Public Property TKDirectionNameAlternate As String
		Public Sub New(ByVal TKDirectionCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			' Both lookups share this resource type; only the culture passed differs.
			Dim ResourceType As ResourceType = Resources.ResourceType.TCDirectionCode
			Me.TKDirectionCode = TKDirectionCode
			Me.TKDirectionName = Resources.ResourceManager.GetResourceValue(ResourceType, TKDirectionCode, DefaultLanguageCultureCode)
			Me.TKDirectionNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, TKDirectionCode, AlternateLanguageCultureCode)
		End Sub
		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of TKDirection)
			Dim items As New List(Of TKDirection)
			Dim recordToAdd As TKDirection

			recordToAdd = New TKDirection("A", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New TKDirection("B", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New TKDirection("E", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New TKDirection("X", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			Return items
		End Function
	End Class

End Namespace
