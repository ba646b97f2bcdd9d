' Adds one integer to the inherited Employee members, and the base class supplies everything else.
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.HR

Namespace Daltedex.Business.Reports.Views.Custom.Workflow.Ticket
Public Class Employee
    Inherits Views.BuiltIn.HR.Employee

    Property MonthsPerTicketEntitlement As Integer

End Class
End Namespace
