' Lists the three workflow request categories, codes E, G and S, with names in a default and an
' alternate culture. The constructor keeps the code and uses it directly as the resource key under
' the request-category resource type, making one lookup per culture. On each call, GetAll returns
' a new list with the three records in that order.
Imports Raldano.Bayan
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class WFRequestCategory
		Public Property RequestCatCode As String
		Public Property RequestCatName As String
		Public Property RequestCatNameAlternate As String
		Public Sub New(ByVal RequestCatCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			Dim ResourceType As ResourceType = Resources.ResourceType.WFReqCategory
			Me.RequestCatCode = RequestCatCode
			' The key is the code itself, so category G is looked up as G.
			Me.RequestCatName = Resources.ResourceManager.GetResourceValue(ResourceType, RequestCatCode, DefaultLanguageCultureCode)
			Me.RequestCatNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, RequestCatCode, AlternateLanguageCultureCode)
		End Sub
		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of WFRequestCategory)
			Dim items As New List(Of WFRequestCategory)
			Dim recordToAdd As WFRequestCategory
			recordToAdd = New WFRequestCategory("E", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)
			recordToAdd = New WFRequestCategory("G", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)
			recordToAdd = New WFRequestCategory("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			Return items
		End Function
	End Class

End Namespace
