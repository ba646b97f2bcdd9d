' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/EmployeeTicketBalance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR
	''' <summary>
	''' Report row holding one employee's travel ticket balance for one age group.
	''' </summary>
	Public Class EmployeeTicketBalance
		Public Property ClusterCode As String
		Public Property PropertyCode As String

		Public Property EmployeeNumber As String

		Public Property AgeGroupCode As String
		Public Property AgeGroupName As String
		Public Property AgeGroupNameAlternate As String


		Public Property CurrentBalance As Decimal
	End Class
End Namespace
