' Holds one employee's deduction figures for the month and the year to date: employee and employer
' shares for each period and a total for each, plus currency display text. All figures are
' nullable and none is computed here.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR


Namespace Bayan.Business.Reports.ReportViews


    Public Class YTDDeductionView
        Inherits EmployeeView


        Public Property CurrencyName As String

        Public Property CurrencyFormat As String

        Public Property EmployeeShare As Nullable(Of Decimal)

        Public Property EmployerShare As Nullable(Of Decimal)

        Public Property YearEmployeeShare As Nullable(Of Decimal)

        Public Property YearEmployerShare As Nullable(Of Decimal)

        ''' <summary>
        ''' Stored rather than summed from the share properties, so it stays Nothing unless it is
        ''' set directly.
        ''' </summary>
        Public Property TotalMonthToDate As Nullable(Of Decimal)

        Public Property TotalYearToDate As Nullable(Of Decimal)

    End Class
End Namespace
