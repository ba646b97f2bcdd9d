' Rounds an optional salary advance, treating a missing value as zero.
Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Salary Advance"

        ' Methods
        Private Function CalculateSalaryAdvance(value As Nullable(Of Decimal), decimals As Integer, roundingMethod As MidpointRounding) As Decimal
            ' For example, Nothing gives 0, and 10.125 with 2 decimals and AwayFromZero gives
            ' 10.13.
            Return Math.Round(If(value, 0), decimals, roundingMethod)
        End Function

#End Region

    End Class
End Namespace
