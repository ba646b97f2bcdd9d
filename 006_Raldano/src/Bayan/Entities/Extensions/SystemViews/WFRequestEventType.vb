' Produces the thirteen workflow request event types, IDs 1 to 13, each named in a default and an
' alternate culture. GetAll loops over the IDs, and the constructor derives a resource key from
' each one.
Imports Raldano.Bayan
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class WFRequestEventType
		Public Property EventTypeID As Int32
		Public Property EventTypeName As String
		Public Property EventTypeNameAlternate As String
		Public Sub New(ByVal EventTypeID As Int32, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			Dim ResourceType As ResourceType = Resources.ResourceType.WFReqEventTypeID
			Me.EventTypeID = EventTypeID
			Me.EventTypeName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + EventTypeID.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
			Me.EventTypeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + EventTypeID.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
		End Sub

		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of WFRequestEventType)
			Dim Items As New List(Of WFRequestEventType)
			Dim RecordToAdd As WFRequestEventType
			For i As Int32 = 1 To 13
				RecordToAdd = New WFRequestEventType(i, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				Items.Add(RecordToAdd)
			Next
			Return Items
		End Function
	End Class

End Namespace
