' Plain data rows for reports. ExternalMemosView puts one employee's property, bank branch,
' currency, salary and bonus-eligibility details into a single flat record. CustomMOLView adds
' nationality, gender name and job fields to MOLView. Neither class holds logic: callers fill the
' properties and read them directly.
Namespace Bayan.Business.Reports.ReportViews
Public Class ExternalMemosView
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PropertyName As String
    Public Property PropertyNameAlternate As String
    Public Property EmployeeNumber As String
    Public Property EmployeeName As String
    Public Property EmployeeNameAlternate As String
    Public Property BankBranchCode As String
    Public Property BankCode As String
    Public Property BankBranchName As String
    Public Property BankBranchNameAlternate As String
    Public Property BankName As String
    Public Property BankNameAlternate As String
    Public Property CurrencyCode As String
    Public Property CurrencyName As String
    Public Property CurrencyNameAlternate As String
    Public Property CurrencyFormat As String
    ''' <summary>
    ''' This is not nullable, so an unset start date reads as the default Date value rather than
    ''' Nothing.
    ''' </summary>
    Public Property StartDate As Date
    ''' <summary>
    ''' Nullable, unlike SChargeValue, so a missing salary stays distinct from a zero salary.
    ''' </summary>
    Public Property CurrentBasicSalary As Nullable(Of Decimal)
    Public Property BankAccountNumber As String
    Public Property EligibleForBouns As Boolean
    Public Property SChargeValue As Decimal
    Public Property GenderCode As String

End Class

Public Class CustomMOLView
    Inherits MOLView
    Public Property NationalityCode As String
    Public Property NationalityName As String
    Public Property GenderName As String
    Public Property EmpJob As String


End Class

End Namespace
