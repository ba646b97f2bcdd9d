' Holds one row of a monthly employer share report: a detail code and name, an optional amount, a
' RecordType tag and currency display text, on top of the inherited employee fields.
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports Raldano.Core.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Business.TR

Namespace Bayan.Business.Reports.ReportViews

    Public Class MonthlyEmployerSharesView
        Inherits EmployeeView


        Public Property DetailCode As String

        Public Property DetailName As String

        ''' <summary>
        ''' Nullable, so an absent amount stays Nothing instead of zero.
        ''' </summary>
        Public Property Amount As Nullable(Of Decimal)


        Public Property RecordType As String


        Public Property CurrencyName As String

        ''' <summary>
        ''' Spelled CurrenyFormat as it stands. Sibling views use CurrencyFormat, so bindings by
        ''' name must match this spelling.
        ''' </summary>
        Public Property CurrenyFormat As String

    End Class
End Namespace
