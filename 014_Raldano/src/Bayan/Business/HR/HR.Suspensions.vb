' Manages employee suspension records scoped by cluster and property code: it lists them as view
' rows, inserts, updates and deletes them, and counts how many suspended days fall inside a
' payroll month. Each write first loads or builds the entity, validates it, and only then hands it
' to EmployeeSuspensionPrst over the shared DataContext, so a failed check stops the write before
' anything is saved. Updates are further limited by the current payroll month: a suspension
' reaching back before that month's first date can't have its start date changed, nor its end date
' set before that first date.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports SC = Raldano.Core
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Transactions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Transactions.Suspensions
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.HR.IHR

#Region "Suspensions"

        Public Function GetEmployeeSuspensionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As System.Collections.Generic.List(Of Entities.Extensions.Views.HR.Transactions.Suspension) Implements Interfaces.HR.IHR.GetEmployeeSuspensionsView
            ' The cluster, property and employee codes are copied from the arguments rather than
            ' read from each row; the query runs only when ToList is called.
            Dim Qry = GetEmployeeSuspensions(ClusterCode, PropertyCode, EmployeeNumber).Select(
                    Function(Suspension) New Suspension With {
                        .ClusterCode = ClusterCode,
                        .PropertyCode = PropertyCode,
                        .EmployeeNumber = EmployeeNumber,
                        .StartDate = Suspension.StartDate,
                        .EndDate = Suspension.EndDate,
                        .SuspensionID = Suspension.SuspensionID
                    })
            Return Qry.ToList
        End Function

        Public Sub InsertEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date?, UserID As Integer) Implements Interfaces.HR.IHR.InsertEmployeeSuspension
            ' No SuspensionID is set here, unlike the update path, which locates the row by one.
            Dim Suspension As New Entities.EmployeeSuspension With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .StartDate = StartDate, .EndDate = EndDate}
            ValidateInsertEmployeeSuspension(Suspension, UserID)

            Dim Persistence = New Persistence.DBContext.EmployeeSuspensionPrst(DataContext)
            Persistence.Insert(Suspension, True)
        End Sub

        Public Sub UpdateEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SuspensionID As Integer, StartDate As Date, EndDate As Date?, UserID As Integer) Implements Interfaces.HR.IHR.UpdateEmployeeSuspension
            ' The lookup is limited to this employee, so an ID that belongs to someone else finds
            ' nothing and ends in EntityNotExistException.
            Dim DBSuspension = GetEmployeeSuspensionByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber, SuspensionID)
            If DBSuspension Is Nothing Then
                Throw New EntityNotExistException
            End If
            ' The lookup matches the employee number, so this assignment keeps the suspension
            ' with the same employee.
            DBSuspension.EmployeeNumber = EmployeeNumber
            DBSuspension.StartDate = StartDate
            DBSuspension.EndDate = EndDate

            ' Validation runs after the new dates are assigned, so it checks the edited values
            ' rather than the stored ones.
            ValidateUpdateEmployeeSuspension(DBSuspension, UserID)

            Dim Persistence = New Persistence.DBContext.EmployeeSuspensionPrst(DataContext)
            Persistence.Update(DBSuspension, True)
        End Sub

        Public Sub DeleteEmployeeSuspension(ClusterCode As String, PropertyCode As String, SuspensionID As Integer, UserID As Integer) Implements Interfaces.HR.IHR.DeleteEmployeeSuspension
            ' Unlike the update path, this lookup ignores the employee number and matches on
            ' cluster, property and ID only.
            Dim Suspension = GetEmployeeSuspension(ClusterCode, PropertyCode, SuspensionID)
            If Suspension IsNot Nothing Then
                ' Hands the loaded entity to the overload that takes the entity itself.
                DeleteEmployeeSuspension(Suspension, UserID)
            Else
                Throw New EntityNotExistException
            End If
        End Sub

        Private Function GetEmployeesSuspensions(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeSuspension)
            Dim Persistence = New Persistence.DBContext.EmployeeSuspensionPrst(DataContext)
            ' Returns IQueryable, so callers' extra Where clauses compose into the same query.
            Return Persistence.GetAll.Where(Function(X) X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode)
        End Function

        Private Function GetEmployeeTotalSuspensionDayswithinPayrollMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayrollMonth As PayrollMonth) As Integer

            Dim TotalSuspensionDays As Integer
            Dim Overlapsuspension As DateTime?
            Dim Overlapsuspension_UpperBound As DateTime?
            ' Keeps suspensions that start on or before the month's last date and either have no
            ' end date or end on or after its first date; ToList loads them before the loop.
            Dim Qry = GetEmployeeSuspensions(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Suspension) (Suspension.StartDate <= PayrollMonth.LastDate AndAlso (Suspension.EndDate Is Nothing OrElse Suspension.EndDate >= PayrollMonth.FirstDate))).ToList

            For Each Suspension In Qry
                GetOverlapInterval(PayrollMonth.FirstDate, PayrollMonth.LastDate, Suspension.StartDate, Suspension.EndDate, Overlapsuspension, Overlapsuspension_UpperBound)
                If Overlapsuspension Is Nothing OrElse Overlapsuspension_UpperBound Is Nothing Then
                    Continue For
                End If
                ' Counts both ends: an overlap of 1 March to 10 March subtracts to 9 days, and the
                ' +1 makes 10; TimeSpan.Days ignores any leftover time of day.
                TotalSuspensionDays += CInt(Overlapsuspension_UpperBound.Value.Subtract(Overlapsuspension.Value).Days + 1)
            Next

            Return TotalSuspensionDays
        End Function

        Private Function GetEmployeeSuspensionByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SuspensionID As Integer) As Entities.EmployeeSuspension
            ' SingleOrDefault yields Nothing when no row matches and throws if more than one does.
            Return GetEmployeeSuspensions(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(suspension) suspension.SuspensionID = SuspensionID).SingleOrDefault
        End Function

        Private Function GetEmployeeSuspension(ClusterCode As String, PropertyCode As String, SuspensionID As Integer) As Entities.EmployeeSuspension
            Return GetEmployeesSuspensions(ClusterCode, PropertyCode).Where(Function(suspension) suspension.SuspensionID = SuspensionID).SingleOrDefault
        End Function

        Private Sub ValidateInsertEmployeeSuspension(EmployeeSuspension As EmployeeSuspension, UserID As Integer)
            If String.IsNullOrWhiteSpace(EmployeeSuspension.ClusterCode) Then
                Throw New RequiredFieldException(SC.MainHelper.GetPropertyName(Of EmployeeSuspension, String)(Function(T) T.ClusterCode))
            End If
            If String.IsNullOrWhiteSpace(EmployeeSuspension.PropertyCode) Then
                Throw New RequiredFieldException(SC.MainHelper.GetPropertyName(Of EmployeeSuspension, String)(Function(T) T.PropertyCode))
            End If
            ' The required-field checks run first, then the checks shared with updates.
            ValidateEmployeeSuspension(EmployeeSuspension, UserID)
        End Sub

        Private Sub ValidateUpdateEmployeeSuspension(EmployeeSuspension As EmployeeSuspension, UserID As Integer)
            ' The closed-month boundary is the first date of this cluster and property's current
            ' payroll month.
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode)
            Dim Instant = GetInstant()
            ' The record fetched through GetInstant is treated as the stored state to compare the
            ' edited entity against.
            Dim DBEmployeeSuspension = Instant.GetEmployeeSuspension(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.SuspensionID)
            ' Only suspensions whose saved or edited start lies before the current payroll month,
            ' which is already closed, get the date-change checks.
            If EmployeeSuspension.StartDate < CurrentPayrollMonth.FirstDate OrElse DBEmployeeSuspension.StartDate < CurrentPayrollMonth.FirstDate Then

                ' Within the closed range the start date may not move at all, even to another date
                ' before the boundary.
                If EmployeeSuspension.StartDate <> DBEmployeeSuspension.StartDate Then
                    Throw New EmployeeSuspensionStartDateInClosedMonthCantBeModifiedException
                End If

                ' Nothing for a Date is its default value, so an end date left at that default
                ' skips the check, as does a missing one.
                If EmployeeSuspension.EndDate IsNot Nothing AndAlso EmployeeSuspension.EndDate.Value <> Nothing Then
                    'Check on beginning of current month
                    If EmployeeSuspension.EndDate < CurrentPayrollMonth.FirstDate Then
                        Throw New EmployeeSuspensionEndDateInClosedMonthException
                    End If
                End If

            End If
            ' The shared checks run for every update, after the closed-month rules.
            ValidateEmployeeSuspension(EmployeeSuspension, UserID)
        End Sub

#End Region


    End Class
End Namespace
