' Lists the days of the week by their DayOfWeek number and enum name, using the English
' identifiers with no culture lookup.
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class WeekDay
		Public Property DayNumber As Int32
		Public Property DayName As String
		Public Shared Function GetAll() As List(Of WeekDay)
			Dim items As New List(Of WeekDay)
			Dim recordToAdd As WeekDay
			Dim DaysOfWeek() As Int32
			' Enum.GetValues yields Sunday (0) through Saturday (6) in numeric order, and the
			' values are converted to Int32 here.
			DaysOfWeek = [Enum].GetValues(GetType(DayOfWeek))
			recordToAdd = New WeekDay
			For i As Integer = 0 To DaysOfWeek.Length - 1
				recordToAdd = New WeekDay
				recordToAdd.DayNumber = DaysOfWeek(i)
				recordToAdd.DayName = [Enum].GetName(GetType(DayOfWeek), DaysOfWeek(i))
				items.Add(recordToAdd)
			Next
			Return items
		End Function
	End Class
End Namespace
