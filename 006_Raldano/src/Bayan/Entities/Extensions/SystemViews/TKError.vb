Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class TKError
		Public Property TKErrorCode As Int32
		Public Property TKErrorDescription As String
		Public Property TKErrorDescriptionAlternate As String
		Public Sub New(ByVal TKErrorCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			Dim ResourceType As ResourceType = Resources.ResourceType.TKErrorCode

			Me.TKErrorCode = TKErrorCode
			' The code's text is left-padded with zeros to two characters, so 3 gives key I03; a
			' code of 10 or more keeps its own digits, giving for example I10.
			Me.TKErrorDescription = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + TKErrorCode.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
			Me.TKErrorDescriptionAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + TKErrorCode.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
		End Sub
		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of TKError)
			Dim items As New List(Of TKError)
			Dim recordToAdd As TKError
			For i As Int32 = 0 To 8
				recordToAdd = New TKError(i, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				items.Add(recordToAdd)
			Next
			Return items
		End Function
	End Class

End Namespace
