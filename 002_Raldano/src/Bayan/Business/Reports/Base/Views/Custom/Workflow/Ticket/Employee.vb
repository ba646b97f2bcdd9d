' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/Ticket/Employee.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.HR

Namespace Bayan.Business.Reports.Views.Custom.Workflow.Ticket
''' <summary>
''' The base type is fully qualified because this class is also named Employee.
''' </summary>
Public Class Employee
    Inherits Views.BuiltIn.HR.Employee

    Property MonthsPerTicketEntitlement As Integer

End Class
End Namespace
