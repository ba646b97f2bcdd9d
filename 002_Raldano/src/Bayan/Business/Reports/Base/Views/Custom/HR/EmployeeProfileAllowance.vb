' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/EmployeeProfileAllowance.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Views.Custom.Workflow.NewHire

Namespace Bayan.Business.Reports.Views.Custom.HR

Public Class EmployeeProfileAllowance
    Inherits EmployeePropertyAllowance

    ''' <summary>
    ''' Not nullable, so an unset start or end date reads as DateTime.MinValue rather than Nothing.
    ''' </summary>
    Public Property StartDate As DateTime
    Public Property EndDate As DateTime

End Class

End Namespace
