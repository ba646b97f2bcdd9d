' An employee row for the overtime report: one overtime document with its date, rate, pay rate,
' hours, days, amount and salary, plus paid and accrued hours. All of these are nullable, so a
' missing figure stays Nothing instead of 0. CurrencyName and CurrencyFormat carry how the amounts
' are shown.
Imports Raldano.Daltedex.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Daltedex.Business.TR
Namespace Daltedex.Business.Reports.ReportViews
    Public Class OvertimeView
        Inherits EmployeeView

        Public Property CurrencyName As String
        Public Property CurrencyFormat As String
        Public Property DocumentNumber As String
        Public Property OTDate As Nullable(Of Date)
        Public Property OTRate As Nullable(Of Decimal)
        Public Property PayRate As Nullable(Of Decimal)
        Public Property OTHours As Nullable(Of Decimal)
        Public Property OTDays As Nullable(Of Decimal)
        Public Property OTAmount As Nullable(Of Decimal)
        Public Property OTSalary As Nullable(Of Decimal)
        Public Property PaidHours As Nullable(Of Decimal)
        Public Property AccruedHours As Nullable(Of Decimal)
    End Class
End Namespace
