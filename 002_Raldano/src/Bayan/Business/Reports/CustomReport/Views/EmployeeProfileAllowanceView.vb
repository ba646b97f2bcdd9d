' Report row type adding an allowance's code, names and amount, which may be Nothing, to
' EmployeeBaseView's members.
Imports Raldano.Bayan.Business.Reports.ReportViews
Namespace Bayan.Business.Reports.CustomReport.Views
    Public Class EmployeeProfileAllowanceView
        Inherits EmployeeBaseView

        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        Public Property AllowanceAmount As Nullable(Of Decimal)
    End Class
End Namespace
