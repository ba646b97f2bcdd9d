' Lists the days of the week as number and name pairs taken straight from the DayOfWeek
' enumeration.
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class WeekDay
        Public Property DayNumber As Integer
        Public Property DayName As String

        Public Shared Function GetAll() As List(Of WeekDay)
            Dim look As New List(Of WeekDay)
            Dim oItem As New WeekDay

            ' Enum.GetValues returns the members in value order, so the list runs from Sunday (0)
            ' to Saturday (6), and DayName is the member name, such as "Monday" for 1.
            For Each item As Integer In System.Enum.GetValues(GetType(DayOfWeek))
                ' Each pass needs a new instance, because reusing one object would leave all seven
                ' list entries pointing at the last day written.
                oItem = New WeekDay
                oItem.DayNumber = item
                oItem.DayName = System.Enum.GetName(GetType(DayOfWeek), item)
                look.Add(oItem)
            Next
            Return look
        End Function
    End Class

End Namespace
