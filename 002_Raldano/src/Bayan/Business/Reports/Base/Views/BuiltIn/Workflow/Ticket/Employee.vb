' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/Ticket/Employee.vb (the sibling line's report base), in the Bayan types.
Option Strict On
Option Explicit On
Option Infer On

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow.Ticket

    ''' <summary>
    ''' Represents the workflow ticket employee view
    ''' </summary>
    ''' <remarks>
    ''' Which includes all the employee general information and the employee contract
    ''' </remarks>
    Public Class Employee
        Inherits BuiltIn.HR.Employee
        ''' <summary>
        ''' This is an Integer with no empty state, so a value that is never set reads as 0.
        ''' </summary>
        Public Property MonthsPerTicketEntitlement As Integer
    End Class

End Namespace
