' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/EmployeeVacationBalance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR
	''' <summary>
	''' Report row holding one employee's leave balance for one leave type.
	''' </summary>
	Public Class EmployeeVacationBalance
		Public Property ClusterCode As String
		Public Property PropertyCode As String

		Public Property EmployeeNumber As String

		Public Property VacationTypeCode As String
		Public Property VacationTypeName As String
		Public Property VacationTypeNameAlternate As String


		Public Property CurrentBalance As Decimal
	End Class
End Namespace
