' Carries one row for a cash payroll listing. It adds currency display settings and a bank
' transfer amount to the inherited monthly payroll employee fields, and it holds values only, with
' no logic or checks.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.PR

Namespace Bayan.Business.Reports.ReportViews

    Public Class CashPayrollListView
        Inherits MonthlyPayrollEmployeeView

        ''' <summary>
        ''' Currency Symbol
        ''' </summary>
        Public Property CurrencyName As String
        ''' <summary>
        ''' 0.000
        ''' </summary>
        Public Property CurrencyFormat As String
        ''' <summary>
        ''' Kept apart from CurrencyFormat, and nothing here keeps the two in step.
        ''' </summary>
        Public Property CurrencyDecimals As Int32
        Public Property BankTransfers As Decimal
    End Class
End Namespace
