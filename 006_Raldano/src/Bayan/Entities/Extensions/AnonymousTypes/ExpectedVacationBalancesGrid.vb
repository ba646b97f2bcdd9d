' Holds one grid row: a pay month and its expected vacation balance.
Namespace Bayan.Entities.Extensions.AnonymousTypes

    Public Class ExpectedVacationBalancesGrid
        Public Property PayMonth As String
        Public Property ExpectedBalance As Decimal
    End Class

End Namespace
