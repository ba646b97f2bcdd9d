' Report row for one employee allowance, layered on the employee fields inherited from
' EmployeeBaseView.
Namespace Bayan.Business.Reports.ReportViews.DetailView
Public Class EmployeeProfileAllowanceView
    Inherits EmployeeBaseView


    Public Property AllowanceCode As String
    Public Property AllowanceName As String
    Public Property AllowanceNameAlternate As String

    ''' <summary>
    ''' Nullable, so an absent amount is not read as zero.
    ''' </summary>
    Public Property AllowanceAmount As Nullable(Of Decimal)
End Class

End Namespace
