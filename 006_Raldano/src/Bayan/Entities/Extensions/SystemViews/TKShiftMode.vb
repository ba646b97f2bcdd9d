' Supplies the three shift modes, codes 1 to 3, each with a name in a default and an alternate
' culture, looked up from the resource manager under the shift-mode resource type.
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class TKShiftMode
		Public Property ShiftModeCode As String
		Public Property ShiftModeName As String
		Public Property ShiftModeNameAlternate As String
		Public Sub New(ByVal ShiftModeCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			Dim ResourceType As ResourceType = Resources.ResourceType.ShiftModeCode
			Me.ShiftModeCode = ShiftModeCode
			' Keys are M_ followed by the code without padding, so code 2 looks up M_2 in each
			' culture.
			Me.ShiftModeName = Resources.ResourceManager.GetResourceValue(ResourceType, "M_" + ShiftModeCode, DefaultLanguageCultureCode)
			Me.ShiftModeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "M_" + ShiftModeCode, AlternateLanguageCultureCode)
		End Sub
		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of TKShiftMode)
			Dim items As New List(Of TKShiftMode)
			Dim recordToAdd As TKShiftMode

			' The integers are passed to a string parameter and stored as their text, so
			' ShiftModeCode holds "1", "2" or "3".
			recordToAdd = New TKShiftMode(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)
			recordToAdd = New TKShiftMode(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)
			recordToAdd = New TKShiftMode(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
			items.Add(recordToAdd)

			Return items
		End Function
	End Class

End Namespace
