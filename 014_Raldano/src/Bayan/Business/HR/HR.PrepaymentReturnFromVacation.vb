' Reads and updates employee prepayments for one cluster and property, and also looks up one
' employee's suspensions. Every prepayment lookup starts from GetEmployeesPrepayments, which
' filters the persistence layer's full set by cluster and property codes and returns an unexecuted
' query that the public methods narrow further. Recording an actual return date loads the
' prepayment by ID, sets the date, runs the HR-block and employee-block checks, and only then
' saves through a new persistence object built on the shared DataContext.
Imports Raldano.Core
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Transactions
Imports Raldano.Bayan.Entities.Extensions.Reports.HR
Imports Raldano.Bayan.Entities.CustomQueryModels
Imports Raldano.Bayan.Entities.SystemViews
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities.Extensions.HR.CustomQueryModels

Namespace Bayan.Business.HR

    Partial Public Class HR
        Inherits Raldano.Bayan.Base.BusinessManagerBase


#Region "SalaryAdvance"

        ''' <summary>
        ''' Returns only the employee's prepayments that still have no actual return date. The
        ''' projection takes cluster, property and employee number from the arguments rather than
        ''' from the row, and turns a missing PrepaymentAmount into 0.
        ''' </summary>
        Public Function GetEmployeePrepaymentsViewForReturnFromVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Prepayment) Implements Interfaces.HR.IHR.GetEmployeePrepaymentsViewForReturnFromVacation

            Return (From Prepayment In GetEmployeesPrepayments(ClusterCode, PropertyCode)
                                    Where Prepayment.EmployeeNumber = EmployeeNumber AndAlso Prepayment.ActualReturnDate Is Nothing
                                    Select New Prepayment With {
                                        .ClusterCode = ClusterCode,
                                        .PropertyCode = PropertyCode,
                                        .EmployeeNumber = EmployeeNumber,
                                        .PrepaymentID = Prepayment.PrepaymentID,
                                        .SuspensionID = Prepayment.SuspensionID,
                                        .PayMonth = Prepayment.PayMonth,
                                        .ActualReturnDate = Prepayment.ActualReturnDate,
                                        .ExpectedReturnDate = Prepayment.ExpectedReturnDate,
                                        .Calculated = Prepayment.Calculated,
                                        .PrepaymentAmount = If(Prepayment.PrepaymentAmount Is Nothing, 0, Prepayment.PrepaymentAmount),
                                        .VacationStartDate = Prepayment.VacationStartDate,
                                        .VacationEndDate = Prepayment.VacationEndDate,
                                        .WFRequestID = CInt(Prepayment.WFRequestID)
                                    }).ToList()

        End Function

        Public Function GetEmployeePrepayment(ClusterCode As String, PropertyCode As String, PrepaymentID As Integer) As EmployeePrepayment

            ' SingleOrDefault yields Nothing when no prepayment in this cluster and property has
            ' the ID, and throws if more than one does.
            Return GetEmployeesPrepayments(ClusterCode, PropertyCode).Where(Function(Prepayment) Prepayment.PrepaymentID = PrepaymentID).SingleOrDefault()

        End Function

        ''' <summary>
        ''' Updated employee prepayment actual return date.
        ''' </summary>
        Public Sub UpdateEmployeePrepaymentActualReturnDate(ClusterCode As String, PropertyCode As String, PrepaymentID As Integer, ActualReturnDate As Date, UserID As Integer) Implements Interfaces.HR.IHR.UpdateEmployeePrepaymentActualReturnDate
            Dim EmployeePrepaymentPrst As EmployeePrepaymentPrst

            Dim EmployeePrepayment As EmployeePrepayment = GetEmployeePrepayment(ClusterCode, PropertyCode, PrepaymentID)
            ' A missing prepayment stops here, before any validation or write.
            If EmployeePrepayment Is Nothing Then Throw New EntityNotExistException()

            ' The date is assigned before validation, so the checks see the updated entity; any
            ' exception they throw skips the Update below.
            EmployeePrepayment.ActualReturnDate = ActualReturnDate
            ValidateReturnFromEmployeevacation(EmployeePrepayment, UserID)

            EmployeePrepaymentPrst = New EmployeePrepaymentPrst(DataContext)
            EmployeePrepaymentPrst.Update(EmployeePrepayment, True)

        End Sub

        ''' <summary>
        ''' Runs two checks in order: the property-wide HR block first, then the employee block for
        ''' the current payroll month. For example, if the property is HR-blocked and the user has
        ''' CanBlockHumanResources, the first check passes and the employee check still applies.
        ''' </summary>
        Private Sub ValidateReturnFromEmployeevacation(EmployeePrepayment As EmployeePrepayment, UserID As Integer)
            Dim CurrentPayrollMonth As PayrollMonth
            Dim [Property] As [Property]
            Dim Employee As Employee
            Dim UserFlags As Raldano.Bayan.Entities.Extensions.SystemViews.Rights.UserFlags

            CurrentPayrollMonth = GetCurrentPayrollMonth(EmployeePrepayment.ClusterCode, EmployeePrepayment.PropertyCode)

            [Property] = GetST().GetProperty(EmployeePrepayment.ClusterCode, EmployeePrepayment.PropertyCode)
            Employee = GetEmployee(EmployeePrepayment.ClusterCode, EmployeePrepayment.PropertyCode, EmployeePrepayment.EmployeeNumber)
            UserFlags = GetST().GetUserFlags(EmployeePrepayment.ClusterCode, EmployeePrepayment.PropertyCode, UserID)

            ' And, not AndAlso, so UserFlags.CanBlockHumanResources is read even when HRBlocked is
            ' False; UserFlags must therefore be non-null in both cases.
            If [Property].HRBlocked And Not UserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException
            ' The block is tested against the property's current payroll month, not the
            ' prepayment's PayMonth.
            If IsEmployeeBlocked(EmployeePrepayment.ClusterCode, EmployeePrepayment.PropertyCode, EmployeePrepayment.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then Throw New EmployeeIsBlockedException
        End Sub

        Private Function GetEmployeesPrepayments(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeePrepayment)
            Dim EmployeePrepaymentPrst As EmployeePrepaymentPrst
            Dim EmployeesPrepayments As IQueryable(Of EmployeePrepayment)

            EmployeePrepaymentPrst = New EmployeePrepaymentPrst(DataContext)

            ' The query is not executed here; callers append Where and Select clauses, so the
            ' cluster, property and caller filters run together as one query.
            EmployeesPrepayments = EmployeePrepaymentPrst.GetAll().Where(Function(Prepayment) Prepayment.ClusterCode = ClusterCode AndAlso Prepayment.PropertyCode = PropertyCode)

            Return EmployeesPrepayments
        End Function

#End Region


#Region "Employee Suspension / ReHires"

        ''' <summary>
        ''' Narrows the property-wide suspensions from GetEmployeesSuspensions to one employee
        ''' number and returns the query unexecuted, so callers can filter further before it runs.
        ''' </summary>
        Public Function GetEmployeeSuspensions(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeSuspension)
            Dim EmployeesSuspensions As IQueryable(Of EmployeeSuspension)

            EmployeesSuspensions = GetEmployeesSuspensions(ClusterCode, PropertyCode).Where(Function(x) x.EmployeeNumber = EmployeeNumber)
            Return EmployeesSuspensions
        End Function

#End Region

    End Class

End Namespace
