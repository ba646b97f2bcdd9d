' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Payroll/SSMembersList.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Payroll

    ''' <summary>
    ''' Pairs employee, pay month and deduction fields with Decimal amounts; nothing here checks
    ''' that BothShares or TotalAmount matches any sum of EmployerShareAmount and
    ''' EmployeeShareAmount.
    ''' </summary>
    Public Class SSMembersList

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property EmployeeNumber As String

        Public Property PayMonth As String

        Public Property DeductionCode As String

        Public Property DeductionName As String

        Public Property DeductionNameAlternate As String

        Public Property SSEmployerNumber As String

        Public Property AlternateLanguageCode As String

        ''' <summary>
        ''' LocalCurrencyFormat, AlternateLanguageCode and RecordStatus are free strings, with no
        ''' allowed values enforced in this class.
        ''' </summary>
        Public Property LocalCurrencyFormat As String

        Public Property RecordStatus As String

        Public Property SSSalary As Decimal

        Public Property GrossSalary As Decimal

        Public Property EmployerShareAmount As Decimal

        Public Property EmployeeShareAmount As Decimal

        Public Property BothShares As Decimal

        Public Property TotalAmount As Decimal

        Public Property CalculatedAmount As Decimal


    End Class

End Namespace
