' Flat row of leave deductions for one employee and pay month, holding vacation type codes, total
' and deducted hours, deducted days, balance and posting state.
Namespace Bayan.Entities.Extensions.AnonymousTypes
	Public Class LeaveDeductionViews
		Public Property PropertyCode As String
		Public Property ClusterCode As String
		Public Property PayMonth As String
		Public Property EmployeeNumber As String
		Public Property VacationTypeCode As String
		Public Property DeductionVacationTypeCode As String
		Public Property TotalHoursInDecimal As Decimal?
		''' <summary>
		''' Text form of the hours, kept apart from TotalHoursInDecimal, and nothing here keeps the
		''' two in step.
		''' </summary>
		Public Property TotalHours As String
		Public Property DeductedHours As String
		Public Property DeductedHoursInDecimal As Decimal?
		Public Property DeductedDays As Decimal?
		Public Property CurrentBalance As Decimal?
		Public Property EmployeeFullName As String
		Public Property HoursCount As Double?
		Public Property MinsCount As Double?
		Public Property DefualtShiftHoursCount As Decimal?
		Public Property Posted As Boolean
		''' <summary>
		''' A plain Integer, so it reads 0 when never set, unlike the nullable PostedOn.
		''' </summary>
		Public Property PostedBy As Integer
		Public Property PostedOn As DateTime?

		Public Property EmployeeStateCode As String
	End Class
End Namespace
