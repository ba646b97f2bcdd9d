' Adds a bank branch code and name and a cash flag to the fields inherited from
' SalaryDistrbutionView for salary payable reporting.
Imports Raldano.Base
Imports Raldano.Core
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.ViewModles
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports.ReportViews
    Public Class SalaryPayableView
        Inherits SalaryDistrbutionView

        Public Property BankBranchCode As String
        Public Property BankBranchName As String
        Public Property IsCash As Boolean
    End Class
End Namespace
