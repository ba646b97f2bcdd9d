' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/EmployeeProfileAllowance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR
Public Class EmployeeProfileAllowance
	Inherits Workflow.NewHire.EmployeePropertyAllowance
	Public Property StartDate As Date
	''' <summary>
	''' Not nullable: when unset it is Date.MinValue, never Nothing.
	''' </summary>
	Public Property EndDate As Date
End Class
End Namespace
