' Holds one report's header and summary values as plain auto-properties with no logic or
' validation, so consumers read exactly what the caller assigned.
Namespace Daltedex.Business.Reports.ReportViews

    Public Class AR2View

        ''' <summary>
        ''' Year and Month are strings, so any format or range check must happen before they are
        ''' assigned.
        ''' </summary>
        Public Property Year As String
        Public Property Month As String
        Public Property LocalCurrencyFormat As String
        Public Property SocialSecurityPropertyName As String
        Public Property PropertyName As String
        Public Property PropertyIncomeTaxNumber As String
        Public Property PropertyAddress As String

        Public Property TotalSocialServicesTax As Decimal
        Public Property TotalIncomeTax As Decimal
        Public Property TotalGrossSalaries As Decimal
        Public Property TotalTotalIncomeTax As Decimal
        Public Property TotalInKindAllowances As Decimal
        Public Property TotalTaxableInkindAlloawnces As Decimal

        Public Property EmployeesCount As Integer

    End Class

End Namespace
