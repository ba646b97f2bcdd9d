' A social security row extending EmployeeBaseView. It holds the employee's name in four parts;
' employer, personal and national numbers; nationality and gender codes with names; and the salary
' subject to social security beside gross salary. Employee and employer share percents are
' decimals, while MonthName and Year are text. SSEnrollmentDate may be Nothing while StartDate may
' not. Property, company and liaison names and a Foreigner flag complete the row.
Imports Raldano.Daltedex.Business.HR.Views

Namespace Daltedex.Business.Reports.ReportViews
Public Class UnifiedSocialSecurityView
    Inherits EmployeeBaseView

    Public Property EmployeeName1 As String
    Public Property EmployeeName2 As String
    Public Property EmployeeName3 As String
    Public Property EmployeeName4 As String
    Public Property SSEmployerNumber As String
    Public Property SSNumber As String
    Public Property NationalNumber As String
    Public Property AlternateLanguageCode As String
    Public Property NationalityCode As String
    Public Property NationalityName As String
    Public Property SystemNationalityCode As String
    Public Property CurrencyCode As String
    Public Property CurrencyFormat As String
    Public Property RecordStatus As String
    Public Property SSSalary As Decimal
    Public Property GrossSalary As Decimal
    Public Property SSEnrollmentDate As Nullable(Of Date)
    Public Property MonthName As String
    Public Property Year As String
    Public Property SSEmployeeSharePercent As Decimal
    Public Property SSEmployerSharePercent As Decimal
    Public Property GenderCode As String
    Public Property GenderName As String
    Public Property SSPropertyName As String

    Public Property SSCompanyName As String
    Public Property SSLiaisonName As String

    Public Property Foreigner As Boolean
    Public Property StartDate As Date
End Class
End Namespace
