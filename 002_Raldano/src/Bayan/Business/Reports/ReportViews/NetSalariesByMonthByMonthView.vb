' Holds one employee amount per month, keeping the month as both a number and a name, and stores
' values only.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR
Namespace Bayan.Business.Reports.ReportViews
    Public Class NetSalariesByMonthByMonthView
        Inherits EmployeeView
        ''' <summary>
        ''' A string, so ordering by it is textual: "10" sorts before "2" unless it is converted
        ''' first.
        ''' </summary>
        Public Property MonthNumber As String
        Public Property MonthName As String
        Public Property Amount As Decimal
    End Class
End Namespace
