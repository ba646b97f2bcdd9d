' Holds one row of a members-list report as plain properties added on top of EmployeeView, with no
' logic of its own. Any property left unset keeps its default: Nothing for strings and zero for
' decimals.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.ReportViews
    Public Class SSMembersListView
        Inherits EmployeeView



        Public Property SSEmployerNumber As String
        Public Property SSNumber As String
        Public Property AlternateLanguageCode As String
        Public Property LocalCurrencyFormat As String
        Public Property RecordStatus As String

        Public Property SSSalary As Decimal
        Public Property GrossSalary As Decimal
        Public Property EmployerShareAmount As Decimal
        Public Property EmployeeShareAmount As Decimal
        ''' <summary>
        ''' This is a stored value. Nothing in this class derives it from the employer and employee
        ''' share amounts above.
        ''' </summary>
        Public Property BothShares As Decimal
        Public Property PayMonth As String

    End Class
End Namespace
