' Builds payroll-facing employee data: it projects employee queries into name-only detail lists,
' checks a transaction date against an employee's start and termination dates, picks the basic
' salary for a pay month, and builds a per-employee sheet view that adds the salary. Single
' employees are read through GetHR, and sheet names come from the basic view that GetST builds.
' GetEmployeesForSheets calls GetEmployees with archived employees left out. GetEmployees returns
' a deferred query, so callers can narrow it further before CreateEmployeesBasicDetailsView runs
' it.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions.Views
Imports System.Linq.Expressions
Imports Raldano.Core

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Raldano.Bayan.Interfaces.PR.IPR

#Region "Payroll"

        ''' <summary>
        ''' The projection is part of the query, so only the identity and name fields are selected.
        ''' No salary or dates are carried into the list.
        ''' </summary>
        Private Function CreateEmployeesBasicDetailsView(EmployeesQry As IQueryable(Of Employee)) As List(Of Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

            Dim EmployeesDetails As IQueryable(Of Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) = From Employee In EmployeesQry _
                                                                                                                          Select New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails With {
                                                                                                                                                                                                                             .ClusterCode = Employee.ClusterCode,
                                                                                                                                                                                                                             .PropertyCode = Employee.PropertyCode,
                                                                                                                                                                                                                             .EmployeeNumber = Employee.EmployeeNumber,
                                                                                                                                                                                                                             .EmployeeShortName = Employee.EmployeeShortName,
                                                                                                                                                                                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                                                                                                                                                                                             .EmployeeStandardName = Employee.EmployeeStandardName,
                                                                                                                                                                                                                             .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                                                                                                                                                                                             .EmployeeFullName = Employee.EmployeeFullName,
                                                                                                                                                                                                                             .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                                                                                                                                                                                                                                    }


            ' ToList runs the query here, so every employee matching the incoming filters is
            ' loaded at once.
            Return EmployeesDetails.ToList

        End Function

        ''' <summary>
        ''' Both bounds are inclusive. A transaction dated on the start day or on the termination
        ''' day returns True, while one dated the day after termination returns False.
        ''' </summary>
        Private Function TransactionwithinEmployeeWorkInterval(ClusterCode As String, PropertyCode As String, TransactionDate As String, EmployeeNumber As String) As Boolean

            '  check that the transaction date is between employee work interval 
            Dim currentEmployeeDetails = Me.GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' An employee that cannot be found is treated as outside any work interval rather than
            ' raising an error.
            If currentEmployeeDetails Is Nothing Then

                Return False

            End If

            ' CDate parses the string with the current culture's rules and throws
            ' InvalidCastException if the string is not a date.
            If CDate(TransactionDate) < currentEmployeeDetails.StartDate Then
                Return False
            End If

            ' A missing termination date means the interval is open-ended, so only the start date
            ' limits it.
            If currentEmployeeDetails.TerminationDate IsNot Nothing Then
                If CDate(TransactionDate) > currentEmployeeDetails.TerminationDate Then
                    Return False
                End If
            End If

            Return True

        End Function

        ''' <summary>
        ''' A closed month reads the salary stored in that month's payroll record. An open month, or
        ''' a closed month with no record, uses the employee's current basic salary.
        ''' </summary>
        Private Function GetEmployeeBasicSalaryByPayrollMonth(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Decimal

            Dim EmployeeDetails = Me.GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' The employee is looked up before the branch because both the closed-month fallback
            ' and the open-month path read CurrentBasicSalary from it.
            If PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth) Then

                Dim selectedMonthPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

                ' The fallback applies only when no record exists. If a record exists but its
                ' BasicSalary is empty, GetValueOrDefault gives 0, not the current salary.
                Return If(selectedMonthPayroll Is Nothing, EmployeeDetails.CurrentBasicSalary.GetValueOrDefault, selectedMonthPayroll.BasicSalary.GetValueOrDefault)

            End If

            Return EmployeeDetails.CurrentBasicSalary.GetValueOrDefault

        End Function

        ''' <summary>
        ''' Passing Nothing returns a new view with every field left at its default, so callers
        ''' never receive Nothing.
        ''' </summary>
        Private Function CreateEmployeeSheetBasicDetailsView(Employee As Employee) As Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.BasicDetails

            Dim EmployeeView = New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.BasicDetails

            If Employee IsNot Nothing Then

                ' Name and key fields are copied from the basic view built by GetST, so the sheet
                ' shows the same names as that view.
                Dim EmployeeBasicView = Me.GetST.CreateEmployeeBasicView(Employee)
                EmployeeView.ClusterCode = EmployeeBasicView.ClusterCode
                EmployeeView.PropertyCode = EmployeeBasicView.PropertyCode
                EmployeeView.EmployeeNumber = EmployeeBasicView.EmployeeNumber
                EmployeeView.EmployeeShortName = EmployeeBasicView.EmployeeShortName
                EmployeeView.EmployeeShortNameAlternate = EmployeeBasicView.EmployeeShortNameAlternate
                EmployeeView.EmployeeStandardName = EmployeeBasicView.EmployeeStandardName
                EmployeeView.EmployeeStandardNameAlternate = EmployeeBasicView.EmployeeStandardNameAlternate
                EmployeeView.EmployeeFullName = EmployeeBasicView.EmployeeFullName
                EmployeeView.EmployeeFullNameAlternate = EmployeeBasicView.EmployeeFullNameAlternate
                ' As in the salary lookup, a missing current salary is turned into zero.
                EmployeeView.BasicSalary = Employee.CurrentBasicSalary.GetValueOrDefault

            End If

            Return EmployeeView

        End Function

        Private Function GetEmployeesForSheets(ClusterCode As String, PropertyCode As String, UserID As String,
                                      CurrencyCode As String, EmployeeTypesList As List(Of String), EmployeeStateCode As String) As IQueryable(Of Employee)

            ' Passing False keeps archived employees out of the sheet employee list.
            Dim EmployeesList As IQueryable(Of Employee) = GetEmployees(ClusterCode, PropertyCode, UserID, CurrencyCode, EmployeeTypesList, EmployeeStateCode, False)

            Return EmployeesList

        End Function

        Private Function GetEmployees(ClusterCode As String, PropertyCode As String, UserID As String,
                                      CurrencyCode As String, EmployeeTypesList As List(Of String), EmployeeStateCode As String, IncludeArchived As Boolean) As IQueryable(Of Employee)

            ' A missing type list is replaced with an empty one, which the filter below treats as
            ' "any type".
            If (EmployeeTypesList Is Nothing) Then
                EmployeeTypesList = New List(Of String)
            End If

            ' UserID arrives as a string and is converted with CInt, which throws if it is not a
            ' whole number in Integer range.
            Dim allEmployees As IQueryable(Of Employee) = GetHR.GetEmployeesByUserID(ClusterCode, PropertyCode, CInt(UserID), IncludeArchived)

            ' Currency must always match. For example, types {"A"} with an empty state code keeps
            ' every type-A employee in that currency, whatever their state code.
            Dim Employees = allEmployees.Where(Function(Employee) Employee.CurrencyCode = CurrencyCode AndAlso
                                               (EmployeeTypesList.Count = 0 OrElse EmployeeTypesList.Contains(Employee.EmployeeTypeCode)) AndAlso
                                               (String.IsNullOrEmpty(EmployeeStateCode) OrElse (EmployeeStateCode = Employee.EmployeeStateCode)))

            ' The query is returned without being run, so any further Where or Select that callers
            ' add becomes part of the same query.
            Return From Employee In Employees

        End Function


#End Region


    End Class

End Namespace
