' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/EmployeeVacationEntitlement.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR
	Public Class EmployeeVacationEntitlement
		Public Property ClusterCode As String
		Public Property PropertyCode As String

		Public Property EmployeeNumber As String

		Public Property VacationTypeCode As String
		Public Property VacationTypeName As String
		Public Property VacationTypeNameAlternate As String

		Public Property EntitlementDays As Decimal

		''' <summary>
		''' Fixed is a Visual Basic keyword, so the name must stay bracketed here.
		''' </summary>
		Public Property [Fixed] As Boolean
	End Class
End Namespace
