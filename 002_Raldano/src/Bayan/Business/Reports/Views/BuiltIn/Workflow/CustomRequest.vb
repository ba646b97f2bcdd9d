' Minimal workflow report row: a request ID and an employee number, scoped by cluster and property
' code.
Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow
    Public Class CustomRequest

        Property ClusterCode As String

        Property PropertyCode As String

        Property RequestID As Integer
        Property EmployeeNumber As String

    End Class

End Namespace
