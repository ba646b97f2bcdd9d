' Answers the HR manager's vacation questions: how many tickets a given age group accrues, and
' which vacation records a cluster, property, employee or year holds. The vacation lookups build
' on one another: GetEmployeeVacationsByPropertyCode is the base query, GetEmployeeVacations
' narrows it to one employee, and GetEmployeeVacation narrows that to one record. The year list
' and the view also start from these composed IQueryable queries.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Persistence.DBTransaction
Imports Raldano.Core.Framework.DBTransactions
Imports Raldano.Core.Framework.Persistence.DbCxt
Namespace Bayan.Business.HR
	Partial Public Class HR
		Inherits BusinessManagerBase
		Implements IHR

#Region "EmployeeVacation"

#Region "EmployeeVacationsView"

		''' <summary>
		''' Sums, over the employee and each dependant whose age group matches AgeGroupCode,
		''' 1/MonthsPerTicketEntitlement rounded to nine places; e.g. the employee at 12 months and
		''' one dependant at 24 months, both matching, give 0.083333333 + 0.041666667 = 0.125000000.
		''' </summary>
		Public Function GetEmployeeTicketAccrualByDate(ByVal Employee As Entities.Employee, ByVal AgeGroupCode As String, ByVal AccrualDate As Date) As Decimal Implements Interfaces.HR.IHR.GetEmployeeTicketAccrualByDate
			' An employee without entitlement throws instead of returning zero.
			If Not Employee.TicketEntitlement Then
				Throw New Entities.Extensions.EmployeeIsNotEntitledForTicketsException()
			End If

			Dim Age As Decimal
			Dim AgeGroup As AgeGroup
			Dim Accrual As Decimal = 0

			' A zero or negative entitlement is skipped, which keeps the division below from
			' dividing by zero.
			If Employee.MonthsPerTicketEntitlement > 0 Then
				' Age is whole days over 365, ignoring leap days, so 10957 days gives about 30.02.
				Age = DateDiff(DateInterval.Day, Employee.BirthDate, AccrualDate) / 365
				AgeGroup = GetAgeGroupByAgeLimit(Employee.ClusterCode, Employee.PropertyCode, Age)

				If AgeGroup IsNot Nothing AndAlso AgeGroup.AgeGroupCode = AgeGroupCode Then
					Accrual = Math.Round(1 / CType(Employee.MonthsPerTicketEntitlement, Double), 9, MidpointRounding.AwayFromZero)
				End If
			End If

			' The same positive-entitlement guard as for the employee applies to each dependant.
			For Each Dependant In Employee.EmployeeDependants.Where(Function(E) E.MonthsPerTicketEntitlement > 0)
				Age = DateDiff(DateInterval.Day, Dependant.BirthDate, AccrualDate) / 365
				' Dependants are matched against the employee's own cluster and property age
				' groups.
				AgeGroup = GetAgeGroupByAgeLimit(Employee.ClusterCode, Employee.PropertyCode, Age)

				If AgeGroup IsNot Nothing AndAlso AgeGroup.AgeGroupCode = AgeGroupCode Then
					Accrual += Math.Round(1 / CType(Dependant.MonthsPerTicketEntitlement, Double), 9, MidpointRounding.AwayFromZero)
				End If
			Next

			Return Accrual
		End Function


		''' <summary>
		''' Picks the group with the smallest AgeLimit at or above Age; with limits 12, 18 and 60,
		''' age 30.02 maps to 60, and an age above every limit gives Nothing, so that person adds no
		''' accrual.
		''' </summary>
		Private Function GetAgeGroupByAgeLimit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Age As Decimal) As AgeGroup
			Return (From A In GetST.GetAgeGroups(ClusterCode, PropertyCode) Where A.AgeLimit >= Age Order By A.AgeLimit Take 1).SingleOrDefault
		End Function

#End Region

		Public Function GetEmployeeVacationsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeVacation) Implements Interfaces.HR.IHR.GetEmployeeVacationsByPropertyCode
			' Only a query is returned; the filter runs when the caller enumerates it.
			Return (From V In New EmployeeVacationPrst(DataContext).GetAll Where V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode)
		End Function

		Public Function GetEmployeeVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.EmployeeVacation) Implements Interfaces.HR.IHR.GetEmployeeVacations
			' Narrows the property query to a single employee, still without executing it.
			Return (From V In GetEmployeeVacationsByPropertyCode(ClusterCode, PropertyCode) _
					  Where V.ClusterCode = ClusterCode AndAlso _
							V.PropertyCode = PropertyCode AndAlso _
							V.EmployeeNumber = EmployeeNumber)
		End Function


		''' <summary>
		''' Returns Nothing when no record matches, and SingleOrDefault throws if several vacations
		''' share these key fields.
		''' </summary>
		Public Function GetEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal AdjustmentFlag As String, ByVal StartDate As Date) As Entities.EmployeeVacation Implements Interfaces.HR.IHR.GetEmployeeVacation
			Return (From V In GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber) _
					  Where V.VacationTypeCode = VacationTypeCode AndAlso _
							V.AdjustmentFlag = AdjustmentFlag AndAlso _
							V.StartDate = StartDate).SingleOrDefault
		End Function

		''' <summary>
		''' Cluster and property codes come from the arguments rather than the employee rows; ToList
		''' runs the query here.
		''' </summary>
		Public Function GetEmployeesForVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetEmployeesForVacations
			Return (From Employee In GetEmployeesWithMonthlyPaymentDuration(ClusterCode, PropertyCode, UserID)
					Select New Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails() With {.ClusterCode = ClusterCode, _
																								 .PropertyCode = PropertyCode, _
																								 .EmployeeNumber = Employee.EmployeeNumber, _
																								 .EmployeeShortName = Employee.EmployeeShortName, _
																								 .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, _
																								 .EmployeeStandardName = Employee.EmployeeStandardName, _
																								 .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, _
																								 .EmployeeFullName = Employee.EmployeeFullName, _
																								 .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate}).ToList
		End Function

		Public Function GetEmployeeVacationYears(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Integer) Implements Interfaces.HR.IHR.GetEmployeeVacationYears
			Dim EmployeeVacations = GetEmployeeVacationsByPropertyCode(ClusterCode, PropertyCode)

			' Years are taken from StartDate only, de-duplicated and sorted ascending, so a
			' vacation crossing New Year is listed under its starting year.
			Return (From V In EmployeeVacations Select V.StartDate.Year).Distinct.OrderBy(Function(x) x).ToList
		End Function

		''' <summary>
		''' A null VacationYear is passed on unchanged to CreateEmployeeVacationsView.
		''' </summary>
		Public Function GetEmployeeVacationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationYear As Integer?) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) Implements Interfaces.HR.IHR.GetEmployeeVacationsView
			Dim EmployeeVacations = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)
			Return CreateEmployeeVacationsView(EmployeeVacations, VacationYear)
		End Function

#End Region

	End Class
End Namespace
