' Holds one budget row for an occupation in a unit. It sets the configured headcount and pay
' limits beside the actual count, actual pay range and actual salaries.
Namespace Bayan.Entities.Extensions.Views
    
    Public Class AnnualBudgetView
        Public Property ClusterCode As System.String
        Public Property PropertyCode As System.String
        Public Property UnitID As System.Int32
        Public Property UnitName As System.String
        Public Property UnitNameAlternate As System.String
        ''' <summary>
        ''' Plain Int32 here, unlike the nullable parent links in the other unit views, so an unset
        ''' parent reads as 0.
        ''' </summary>
        Public Property ParentUnitID As System.Int32
        Public Property OccupationCode As System.String
        Public Property OccupationName As System.String
        Public Property OccupationNameAlternate As System.String
        ''' <summary>
        ''' Limits and actuals are nullable, so Nothing marks an absent figure apart from zero.
        ''' </summary>
        Public Property MaxCount As System.Nullable(Of System.Int32)
        Public Property MinPay As System.Nullable(Of Decimal)
        Public Property MaxPay As System.Nullable(Of Decimal)
        Public Property ActualCount As System.Nullable(Of System.Int32)
        Public Property ActualMinPay As System.Nullable(Of Decimal)
        Public Property ActualMaxPay As System.Nullable(Of Decimal)
        Public Property ActualSalaries As System.Nullable(Of Decimal)

    End Class
End Namespace
