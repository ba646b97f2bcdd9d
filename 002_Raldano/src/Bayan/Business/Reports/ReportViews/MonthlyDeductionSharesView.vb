' Holds one row of a monthly deduction report, pairing an amount with an employer share amount for
' a deduction code. The row is tagged by a RecordType string whose values are set by the code that
' fills it.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR

Namespace Bayan.Business.Reports.ReportViews


    Public Class MonthlyDeductionSharesView
        Inherits EmployeeView

        Public Property RecordType As String


        Public Property DeductionCode As String

        Public Property DeductionName As String

        Public Property Amount As Decimal

        ''' <summary>
        ''' Kept beside Amount rather than folded into it, and both default to zero when unset.
        ''' </summary>
        Public Property EmployerShareAmount As Decimal

        Public Property CurrencyName As String

        Public Property CurrencyFormat As String

    End Class

End Namespace
