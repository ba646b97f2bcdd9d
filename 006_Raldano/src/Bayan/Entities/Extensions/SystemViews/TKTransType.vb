' Builds the fixed list of transaction type codes A, C, E and L, each with a name in a default and
' an alternate culture. The constructor keeps the code and uses it unchanged as the resource key
' under the transaction type resource type, making one lookup per culture. GetAll returns the four
' records in that order and creates new instances on every call.
Imports Raldano.Bayan
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews

	Public Class TKTransType
		Public Property TransTypeCode As String
		Public Property TransTypeName As String
		Public Property TransTypeNameAlternate As String
		Public Sub New(ByVal TransTypeCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			Dim ResourceType As ResourceType = Resources.ResourceType.TransTypeCode
			Me.TransTypeCode = TransTypeCode
			' No prefix or padding is applied, so code C is looked up as key C.
			Me.TransTypeName = Resources.ResourceManager.GetResourceValue(ResourceType, TransTypeCode, DefaultLanguageCultureCode)
			Me.TransTypeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, TransTypeCode, AlternateLanguageCultureCode)
		End Sub
		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of TKTransType)
			Dim items As New List(Of TKTransType)
			Dim recordToAdd As TKTransType

			recordToAdd = New TKTransType("A", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New TKTransType("C", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New TKTransType("E", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			recordToAdd = New TKTransType("L", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			Return items
		End Function
	End Class

End Namespace
