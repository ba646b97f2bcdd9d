' Extends EmployeeBaseView with a single movement date per row.
Namespace Daltedex.Business.Reports.ReportViews

    Public Class CareerTerminationView
        Inherits EmployeeBaseView

        Public Property MovementDate As Date

    End Class

End Namespace
