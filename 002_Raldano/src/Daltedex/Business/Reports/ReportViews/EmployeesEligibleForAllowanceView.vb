' An employee row for the allowance eligibility report. It adds one allowance's code, name and
' amount, the currency name and format used to show it, and an end date that may be Nothing.
Imports Raldano.Daltedex.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Daltedex.Business.TR
Namespace Daltedex.Business.Reports.ReportViews
    Public Class EmployeesEligibleForAllowanceView
        Inherits EmployeeView
        Public Property CurrencyName As String
        Public Property CurrencyFormat As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceAmount As Decimal
        Public Property EndDate As Nullable(Of Date)
    End Class
End Namespace
