' Holds one employee row for a deduction listing. It adds the deduction code, name and amount and
' currency display text to the inherited employee fields, and it stores values only.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR
Namespace Bayan.Business.Reports.ReportViews
    Public Class EmployeesSubjectToDeductionView
        Inherits EmployeeView
        Public Property CurrencyName As String
        Public Property CurrencyFormat As String
        Public Property DeductionCode As String
        Public Property DeductionName As String
        ''' <summary>
        ''' Not nullable, so an unset amount reads as zero.
        ''' </summary>
        Public Property DeductionAmount As Decimal
    End Class
End Namespace
