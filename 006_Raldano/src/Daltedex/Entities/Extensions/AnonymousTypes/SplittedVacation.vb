' Holds the start and end of one vacation segment. The parameterless constructor leaves both dates
' at DateTime.MinValue, and no order is checked.
Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class SplittedVacation
        Public Property StartDate As DateTime
        Public Property EndDate As DateTime

        Public Sub New(pmStartDate As DateTime, pmEndDate As DateTime)
            Me.StartDate = pmStartDate
            Me.EndDate = pmEndDate
        End Sub

        Public Sub New()

        End Sub
    End Class
End Namespace
