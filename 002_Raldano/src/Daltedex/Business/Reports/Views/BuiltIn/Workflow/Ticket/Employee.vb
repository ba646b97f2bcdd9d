Option Strict On
Option Explicit On
Option Infer On

Namespace Daltedex.Business.Reports.Views.BuiltIn.Workflow.Ticket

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
