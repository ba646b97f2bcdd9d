' Back office settings for a cluster and property: system code and path, T-code names, and voucher
' flags for grouping by employee type, excluding terminated employees and exporting working hours.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice
    Public Class Main
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property BOSystemCode As String
        Public Property BOSystemPath As String
        Public Property TCodes As List(Of String)
        Public Property GenerateVouchersByEmployeeType As Boolean
        Public Property ExcludeTerminatedEmployeesFromPayrollVoucher As Boolean
        Public Property ExportWorkingHoursInPayrollVoucher As Boolean
    End Class
End Namespace
