' Holds one employee row with month and year figures side by side: actual basic salary and working
' days for each, plus currency display text.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR
Namespace Bayan.Business.Reports.ReportViews
    Public Class MonthlyWorkingDaysView
        Inherits EmployeeView

        Public Property CurrencyName As String
        Public Property CurrencyFormat As String

        Public Property ActualBasicSalary As Decimal
        Public Property WorkingDays As Decimal
        Public Property YearActualBasicSalary As Decimal
        ''' <summary>
        ''' Named YearWoringDays as it stands, so binding by name must use this spelling. Working
        ''' days are Decimal, so fractional days fit.
        ''' </summary>
        Public Property YearWoringDays As Decimal
    End Class
End Namespace
