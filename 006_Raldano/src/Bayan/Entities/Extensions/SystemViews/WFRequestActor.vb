' Produces the six workflow request actors, IDs 1 to 6, each named in a default and an alternate
' culture. GetAll loops over the IDs, and the constructor turns each ID into a resource key under
' the request-actor resource type.
Imports Raldano.Bayan
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class WFRequestActor
		Public Property ActorID As Int32
		Public Property ActorName As String
		Public Property ActorNameAlternate As String
		Public Sub New(ByVal ActorID As Int32, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
			Dim ResourceType As ResourceType = Resources.ResourceType.WFReqActorID
			Me.ActorID = ActorID
			' The ID is padded to two digits after I, so 4 gives I04, while ActorID itself keeps
			' the number 4.
			Me.ActorName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + ActorID.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
			Me.ActorNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" + ActorID.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
		End Sub

		Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of WFRequestActor)
			Dim items As New List(Of WFRequestActor)
			Dim recordToAdd As WFRequestActor
			For i As Int32 = 1 To 6
				recordToAdd = New WFRequestActor(i, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				items.Add(recordToAdd)
			Next
			Return items
		End Function
	End Class

End Namespace
