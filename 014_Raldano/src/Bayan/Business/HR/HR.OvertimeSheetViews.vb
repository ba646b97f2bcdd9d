' Serves overtime-sheet screens for the HR business manager: it lists the employees who are active
' on an overtime date and returns the overtime rows of one document. Both public methods limit
' their results to employees that GetEmployeesByUserID returns for the requesting user. Two
' private helpers support employee movements. One finds the latest applied service-charge change,
' and the other throws when a movement start date breaks a rule. Option Strict Off allows implicit
' narrowing and late binding in this file.
Option Strict Off

Imports Raldano.Bayan.Persistence
Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.SQL
Imports System.Transactions
Imports Raldano.Bayan.Common

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

#Region "Private Methods"


        ''' <summary>
        ''' Returns Nothing when the employee has no qualifying movement, so callers must handle a
        ''' missing value.
        ''' </summary>
        Private Function GetEmployeeMovementServiceCharge(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As EmployeeMovementServiceCharge

            Dim employee = Me.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' A movement qualifies only if it started on or before today, is passed, has a
            ' non-blank target service charge and is a ChangeEmployeeServiceCharge operation.
            ' Sorting by start date descending and taking the first row picks the most recent one.
            Dim employeeMovementServiceCharge = (From c In employee.EmployeeMovements
                                                     Where c.StartDate.Date <= Date.Today _
                                                          And c.IsPassed _
                                                          And Not String.IsNullOrWhiteSpace(c.ToEmployeeMovementServiceCharge) _
                                                          And c.EmployeeMovementOperation.Equals(Constants.EmployeeMovementOperationEnum.ChangeEmployeeServiceCharge) _
                                                 Order By c.StartDate Descending
                                                 Select ServiceCharge = c.EmployeeMovementServiceCharge).FirstOrDefault

            Return employeeMovementServiceCharge

        End Function

        ''' <summary>
        ''' Runs the checks in order and throws on the first one that fails, so a later rule is
        ''' never evaluated once an earlier one throws.
        ''' </summary>
        Private Sub ValidateEmployeeMovementStartDate(Employee As Entities.Employee, EmployeeMovementStartDate As DateTime, CurrentPayrollMonth As PayrollMonth, PreviousMovementStartDate As DateTime?)

            ' Uses <=, so a start date equal to the previous movement's start is rejected and
            ' movement dates must strictly increase.
            If (PreviousMovementStartDate.HasValue AndAlso EmployeeMovementStartDate <= PreviousMovementStartDate.Value) Then
                Throw New MovementStartDateShouldbeGreaterthanLastMovementStartDateException
            End If

            ' Employees still in the NotInsurranceYet state cannot receive movements at all.
            If GetEmployeeState(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) = Constants.EmployeeStateEnum.NotInsurranceYet Then
                Throw New CantInsertOrUpdateMovementForNewEmployeeException
            End If

            If Not TransactionwithinEmployeeWorkInterval(Employee, EmployeeMovementStartDate) Then
                Throw New MovementStartDateOutsideEmployeeWorkIntervalException
            End If

            ' A start date before the first date of the current payroll month would fall in an
            ' already posted month.
            If EmployeeMovementStartDate < CurrentPayrollMonth.FirstDate Then
                Throw New MovementStartDateInPostedMonthException
            End If

        End Sub

#End Region

#Region "Employee Profile"

        Public Function GetEmployeesBasicViewForOvertimeSheet(ClusterCode As String, PropertyCode As String, OvertimeDate As Date, UserID As String) As List(Of EmployeeProfile.BasicDetails) Implements IHR.GetEmployeesBasicViewForOvertimeSheet

            ' CInt throws if UserID is not numeric.
            Dim employees = GetEmployeesByUserID(ClusterCode, PropertyCode, CInt(UserID), False)
            ' Both bounds are inclusive and a null TerminationDate counts as still employed. For
            ' example, an employee terminated on the overtime date itself is still listed.
            Dim result = (From Employee In employees
                             Where (OvertimeDate >= Employee.StartDate AndAlso _
                                     (Employee.TerminationDate Is Nothing OrElse OvertimeDate <= Employee.TerminationDate))).
                            Select(Function(Employee) New EmployeeProfile.BasicDetails With {
                            .ClusterCode = ClusterCode,
                            .PropertyCode = PropertyCode,
                            .EmployeeNumber = Employee.EmployeeNumber,
                            .EmployeeShortName = Employee.EmployeeShortName,
                            .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                            .EmployeeStandardName = Employee.EmployeeStandardName,
                            .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                            .EmployeeFullName = Employee.EmployeeFullName,
                            .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                        })

            Return result.ToList

        End Function


#End Region

#Region "Overtime Sheet"

        Public Function GetOvertimeSheetViewByDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements IHR.GetOvertimeSheetViewByDocumentNumber


            ' Passes True here, unlike the False passed by GetEmployeesBasicViewForOvertimeSheet,
            ' so the two methods may see different employee sets.
            Dim Employees = From E In GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, True)
                            Select E

            ' Rows must match both the overtime date and the document number exactly.
            ' Employees.Any is evaluated for each overtime row, which filters out employees the
            ' user cannot see.
            Dim overtimes = (From O In GetOvertimewithCalculatedRateByPayrollMonth(ClusterCode, PropertyCode, PayMonth)
                            Where O.OTDate = OvertimeDate AndAlso O.DocumentNumber = DocumentNumber AndAlso Employees.Any(Function(x) x.EmployeeNumber = O.EmployeeNumber)
                            Select O).AsEnumerable

            ' The filtered rows are cast to IQueryable(Of Entities.Overtime) and handed to
            ' CreateOvertimeSheetView, which builds the returned sheet rows.
            Dim ordered As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime) = CreateOvertimeSheetView(CType(overtimes, IQueryable(Of Entities.Overtime)))

            Return ordered

        End Function


#End Region

    End Class
End Namespace
