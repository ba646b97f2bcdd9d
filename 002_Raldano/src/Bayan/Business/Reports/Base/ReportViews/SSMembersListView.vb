' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/SSMembersListView.vb (the sibling line's report base), in the Bayan types.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.ReportViews
    ''' <summary>
    ''' A social security member row for a pay month. It adds the employer and member numbers,
    ''' salary bases and the share amounts to the EmployeeView fields.
    ''' </summary>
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
        ''' BothShares is a plain stored property. Nothing in this class derives it from
        ''' EmployerShareAmount and EmployeeShareAmount, so the code filling the row must set it.
        ''' </summary>
        Public Property BothShares As Decimal
        Public Property PayMonth As String

    End Class
End Namespace
