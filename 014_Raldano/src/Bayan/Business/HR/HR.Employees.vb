' Reads and filters the HR employee records of one cluster and property, and works out an
' employee's lifecycle state and any retroactive payroll months. The employee queries are
' IQueryable chains: GetEmployees filters the stored set by cluster, property and archive flag.
' GetEmployeesByUserID narrows that to the units and employee types a user may view, and the
' Current and Terminated variants add a state-code filter on top. Nothing runs until a caller
' enumerates, so each layer only adds conditions to one query. The payroll checks pair the current
' or previous payroll month from GetST with EmployeeHasMonthlyPayroll to spot new hires and hires
' into a closed month.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views.General
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Constants
Imports Raldano.Bayan.Helpers


Namespace Bayan.Business.HR
    Partial Public Class HR : Inherits BusinessManagerBase : Implements Interfaces.HR.IHR


        ''' <summary>
        ''' Matches on the full key of cluster, property and employee number. SingleOrDefault
        ''' returns Nothing when no row matches and throws when more than one does, so duplicate
        ''' keys surface as an exception here.
        ''' </summary>
        Public Function GetEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Employee Implements Interfaces.HR.IHR.GetEmployee
            Return (From E In GetEmployeePrst.GetAll
                    Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber
                    ).SingleOrDefault
        End Function
        Public Function GetEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As String, IncludeArchived As Boolean) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetEmployeesBasicView
            ' AsEnumerable ends the database query here, so the BasicDetails constructor below
            ' runs in memory on each loaded employee rather than being translated.
            Dim Employees = (From Emp In GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, IncludeArchived)).AsEnumerable
            Dim EmployeesBasicView = From Emp In Employees _
                                     Select New EmployeeProfile.BasicDetails(Emp)
            Return EmployeesBasicView.ToList
        End Function
        Public Function GetEmployeeSummarizedMainDetailsView(ClusterCode As String, PropertyCode As String, _
                                                      EmployeeNumber As String) As EmployeeProfile.SummarizedMainDetails Implements Interfaces.HR.IHR.GetEmployeeSummarizedMainDetailsView
            ' Starts from an empty view, so an unknown employee number gives a blank
            ' SummarizedMainDetails instead of Nothing.
            Dim SummarizedMainDetailsView = New EmployeeProfile.SummarizedMainDetails()
            Dim Emp = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Emp IsNot Nothing Then
                SummarizedMainDetailsView = GetST.CreateEmployeeSummarizedMainDetailsView(Emp)
            End If
            Return SummarizedMainDetailsView
        End Function
        ''' <summary>
        ''' Archived employees are always excluded. Only employees whose type has
        ''' PaymentDurationCode "M" are kept, on top of the user's unit and type view rights.
        ''' </summary>
        Public Function GetEmployeesWithMonthlyPaymentDuration(ClusterCode As String, PropertyCode As String, UserID As Integer) As IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetEmployeesWithMonthlyPaymentDuration
            Dim Employees = From Employee In GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, False) _
                            Where Employee.EmployeeType.PaymentDurationCode = "M"
                            Select Employee
            Return Employees

        End Function
        ''' <summary>
        ''' The checks run in a fixed order and the first match wins, so an archived employee whose
        ''' state code is "T" reports Archived, not Terminated.
        ''' </summary>
        Public Function GetEmployeeState(ClusterCode As String, PropertyCode As String, _
                                  EmployeeNumber As String) As EmployeeStateEnum Implements Interfaces.HR.IHR.GetEmployeeState
            Dim currentMonth = True
            Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Employee Is Nothing Then
                Return EmployeeStateEnum.Unassigned
            ElseIf Employee.Archived Then
                Return EmployeeStateEnum.Archived
            ElseIf Employee.EmployeeStateCode = "T" Then
                Return EmployeeStateEnum.Terminated
            ElseIf EmployeeHasUnPostedRehireTransaction(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) Then
                Return EmployeeStateEnum.UnPostedRehireTransaction
            Else
                ' The previous month is found from the first date of the current payroll month.
                Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)
                Dim PreviousPayrollMonth As PayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, CurrentPayrollMonth.FirstDate)
                ' NewlyHired needs a payroll month before the current one and no monthly payroll
                ' for the employee in it. With no earlier month the employee is Current.
                If PreviousPayrollMonth IsNot Nothing AndAlso Not EmployeeHasMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PreviousPayrollMonth.PayMonth) Then
                    Return EmployeeStateEnum.NewlyHired
                Else
                    Return EmployeeStateEnum.Current
                End If
            End If
            Return EmployeeStateEnum.Unassigned
        End Function
        ''' <summary>
        ''' Returns True only when all four conditions hold: a previous payroll month exists and is
        ''' posted, the employee has no monthly payroll in it, and the employee started before the
        ''' given month's first date. If any condition fails, the result is False.
        ''' </summary>
        Public Function EmployeeHiredInClosedMonth(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth) As Boolean Implements Interfaces.HR.IHR.EmployeeHiredInClosedMonth
            Dim PreviousPayroll = GetST.GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.FirstDate)
            If PreviousPayroll IsNot Nothing Then
                If PreviousPayroll.Posted Then
                    If Not EmployeeHasMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PreviousPayroll.PayMonth) Then
                        If Employee.StartDate < PayrollMonth.FirstDate Then
                            Return True
                        End If
                    End If
                End If
            End If
            Return False
        End Function
        ''' <summary>
        ''' Lists one payroll month for each calendar month from the hire month up to, but not
        ''' including, the current payroll month. Each month comes from GetST.GetFakePayrollMonth.
        ''' </summary>
        Public Function GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(ByVal Employee As Employee) As List(Of PayrollMonth) Implements Interfaces.HR.IHR.GetEmployeeHiredInClosedMonthRetroactivePayrollMonths
            Dim CurrentPayroll = GetST.GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)
            Dim EmployeeHireDate = Employee.StartDate
            Dim FirstDate = CurrentPayroll.FirstDate
            ' Truncating to the first of the month makes the hire month itself count even for a
            ' mid-month start. For example, a start on March 17 with the current payroll month
            ' beginning June 1 yields March, April and May.
            Dim EmployeeMonthDate = New Date(EmployeeHireDate.Year, EmployeeHireDate.Month, 1)
            Dim RetroactivePayMonth = New List(Of PayrollMonth)
            ' A hire date in or after the current payroll month gives an empty list.
            While EmployeeMonthDate < CurrentPayroll.FirstDate
                RetroactivePayMonth.Add(GetST.GetFakePayrollMonth(Employee.ClusterCode, Employee.PropertyCode, EmployeeMonthDate))
                EmployeeMonthDate = EmployeeMonthDate.AddMonths(1)
            End While
            Return RetroactivePayMonth
        End Function


        Public Function GetEmployeesByClusterCode(ByVal ClusterCode As String, ByVal IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetEmployeesByClusterCode
            Dim qEmployee = GetST.GetEmployeesByClusterCode(ClusterCode, IncludeArchived)
            Return qEmployee
        End Function
        ''' <summary>
        ''' Keeps non-archived employees whose EmployeeStateCode is "C" across every property of the
        ''' cluster.
        ''' </summary>
        Public Function GetCurrentEmployeesByClusterCode(ByVal ClusterCode As String) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetCurrentEmployeesByClusterCode
            Dim qEmployee = From E In GetEmployeesByClusterCode(ClusterCode, False) Where E.EmployeeStateCode = "C"
            Return qEmployee
        End Function

        Public Function GetEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetEmployees
            ' With IncludeArchived True the archive test is bypassed, and archived and active rows
            ' are both returned.
            Dim qEmployee = From E In GetEmployeePrst.GetAll
                                                           Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode AndAlso (IncludeArchived Or Not E.Archived)
            Return qEmployee
        End Function

        Public Function GetCurrentEmployees(ClusterCode As String, PropertyCode As String) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetCurrentEmployees
            Dim qEmployee = From E In GetEmployees(ClusterCode, PropertyCode, False) Where E.EmployeeStateCode = "C"
            Return qEmployee
        End Function
        Public Function GetTerminatedEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetTerminatedEmployees
            Dim qEmployee = From E In GetEmployees(ClusterCode, PropertyCode, IncludeArchived) Where E.EmployeeStateCode = "T"
            Return qEmployee
        End Function
        ''' <summary>
        ''' Results are limited to employees the user may view: the employee's unit must be one of
        ''' the user's units, and the employee's type must be one where the user has HasViewRight.
        ''' If the user has no units or no viewable types, the result is empty.
        ''' </summary>
        Public Function GetEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetEmployeesByUserID
            Dim User = GetST.GetUser(ClusterCode, UserID)
            ' These two sequences are built from the loaded user and used inside the employee
            ' query's Where as Contains tests.
            Dim UserUnitIDs = From UserUnit In User.UserUnits Select UserUnit.UnitID
            Dim EmployeeTypeCode = From UserEmployeeType In User.UserEmployeetypes Where UserEmployeeType.HasViewRight Select TypeCode = UserEmployeeType.EmployeeTypeCode
            Dim Employees = (From Emp In GetEmployees(ClusterCode, PropertyCode, IncludeArchived) _
                            Where UserUnitIDs.Contains(Emp.UnitID) AndAlso EmployeeTypeCode.Contains(Emp.EmployeeTypeCode))
            Return Employees
        End Function
        Public Function GetCurrentEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetCurrentEmployeesByUserID
            Dim qEmployee = From E In (GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, False)) Where E.EmployeeStateCode = "C"
            Return qEmployee
        End Function
        Public Function GetTerminatedEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee) Implements Interfaces.HR.IHR.GetTerminatedEmployeesByUserID
            Dim qEmployee = From E In (GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, IncludeArchived)) Where E.EmployeeStateCode = "T"
            Return qEmployee
        End Function
        ''' <summary>
        ''' Archived employees are never included, because GetCurrentEmployeesByUserID passes False
        ''' for IncludeArchived.
        ''' </summary>
        Public Function GetCurrentEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetCurrentEmployeesBasicView
            Dim Employees = (From Emp In GetCurrentEmployeesByUserID(ClusterCode, PropertyCode, UserID)).AsEnumerable
            Dim EmployeesBasicView = From Emp In Employees _
                                     Select New EmployeeProfile.BasicDetails(Emp)
            Return EmployeesBasicView.ToList
        End Function
        Public Function GetTerminatedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetTerminatedEmployeesBasicView
            ' False is passed for IncludeArchived, so archived terminated employees are left out
            ' of this view.
            Dim Employees = (From E In GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, False)).AsEnumerable
            Dim EmployeesBasicView = From Emp In Employees _
                                     Select New EmployeeProfile.BasicDetails(Emp)
            Return EmployeesBasicView.ToList
        End Function


    End Class
End Namespace
