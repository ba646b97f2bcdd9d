' Reads, edits and imports a payroll month's allowance sheet, where each row is one employee with
' allowance codes mapped to amounts. Reading filters the month's payroll allowances by the
' employees a user can see, by currency, by allowance code, by employee type and by state, and
' then hands them to CreateAllowanceSheet. Updating prepares the employee's monthly payroll, then
' inserts, updates, zeroes or deletes each non-recurring allowance, recomputes the totals and
' saves once. Importing merges uploaded rows into the server's current sheet, keeping only
' non-recurring codes, and returns the merged rows without saving.
Option Strict Off
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Transactions
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence


Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Upload
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.InqueryReview
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.MonthlyActivities
Imports Raldano.Daltedex.Entities.Extensions.Criteria.Payroll.InqueryReview

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

    Public Function GetMonthlyAllowancesSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, CurrencyCode As String, UserID As Integer, AllowancesList As List(Of String), EmployeeTypesList As List(Of String), EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance) Implements Interfaces.PR.IPR.GetMonthlyAllowancesSheet
        If EmployeeTypesList Is Nothing Then
            EmployeeTypesList = New List(Of String)
        End If

        ' Nothing lists become empty lists, but they act differently below: an empty
        ' AllowancesList fails every Contains check, so the sheet is empty, while an empty
        ' EmployeeTypesList switches the type filter off.
        If AllowancesList Is Nothing Then
            AllowancesList = New List(Of String)
        End If

        ' An empty or Nothing state code keeps every employee returned for the user; otherwise
        ' only employees in that exact state remain.
        Dim EmployeesList = GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, True).Where(Function(E) String.IsNullOrEmpty(EmployeeStateCode) OrElse E.EmployeeStateCode = EmployeeStateCode)
        ' Only amounts strictly above zero pass, so zero, negative and Nothing amounts never
        ' appear on the sheet.
        Dim monthlyAllowances = GetMonthlyPayrollAllowances(ClusterCode, PropertyCode, PayMonth).Where(Function(Allowance) EmployeesList.Any(Function(x) x.EmployeeNumber = Allowance.EmployeeNumber) AndAlso Allowance.MonthlyPayroll.Employee.CurrencyCode = CurrencyCode AndAlso Allowance.AllowanceAmount.HasValue AndAlso Allowance.AllowanceAmount.Value > 0 AndAlso AllowancesList.Contains(Allowance.AllowanceCode) AndAlso (EmployeeTypesList.Count = 0 OrElse EmployeeTypesList.Contains(Allowance.MonthlyPayroll.Employee.EmployeeTypeCode)))
        Return CreateAllowanceSheet(monthlyAllowances)
    End Function
    Public Sub UpdateMonthlyAllowanceSheet(MonthlyAllowanceSheet As Entities.Extensions.Views.Payroll.Sheets.Allowance, Commit As Boolean) Implements Interfaces.PR.IPR.UpdateMonthlyAllowanceSheet
        ' The employee must exist before anything is changed; its currency's decimal count is
        ' passed to every insert and update in the loop.
        Dim E = GetHR().GetEmployee(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode, MonthlyAllowanceSheet.EmployeeNumber)
        If E Is Nothing Then
            Throw New EmployeeNotExistsException()
        End If
        Dim monthlyAllowance As MonthlyPayrollAllowance = Nothing
        ' A row with no allowance list returns here, before the payroll is prepared or anything is
        ' saved.
        If MonthlyAllowanceSheet.AllowancesList Is Nothing Then
            Exit Sub
        End If
        PrepareEmployeeMonthlyPayrollForSheets(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.EmployeeNumber, True)
        For Each Allowance In MonthlyAllowanceSheet.AllowancesList
            ' PayMonth is passed twice, as both the start and the end of the month range.
            monthlyAllowance = GetMonthlyPayrollAllowance(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.PayMonth, Allowance.Key, MonthlyAllowanceSheet.EmployeeNumber)
            If monthlyAllowance Is Nothing Then
                ' A missing allowance with a zero or Nothing value is skipped rather than inserted
                ' as an empty row.
                If Allowance.Value.GetValueOrDefault <> 0 Then
                    InsertNonRecurringAllowance(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.EmployeeNumber, Allowance.Key, CDec(Allowance.Value), E.Currency.CurrencyDecimals, False)
                End If
            Else
                If Allowance.Value.GetValueOrDefault <> 0 Then
                    UpdateNonRecurringAllowance(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.EmployeeNumber, Allowance.Key, Allowance.Value.GetValueOrDefault, E.Currency.CurrencyDecimals, False)
                Else
                    ' An existing allowance set to zero is deleted only when ValidforDelete allows
                    ' it; otherwise the row stays with amount 0.
                    If ValidforDelete(monthlyAllowance) Then
                        DeleteNonRecurringAllowance(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.EmployeeNumber, Allowance.Key, False)
                    Else
                        UpdateNonRecurringAllowance(MonthlyAllowanceSheet.ClusterCode, MonthlyAllowanceSheet.PropertyCode, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.PayMonth, MonthlyAllowanceSheet.EmployeeNumber, Allowance.Key, 0D, E.Currency.CurrencyDecimals, False)
                    End If
                End If
            End If
        Next
        ' Every write in the loop passes False, so the totals update and the single SaveChanges
        ' call decide whether the whole sheet row is committed.
        UpdateEmployeeMonthlyPayrollTotalAllowances(MonthlyAllowanceSheet, False)
        SaveChanges(Commit)
    End Sub
    Public Function ImportMonthlyAllowanceSheet(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, Paymonth As String, CurrencyCode As String, Allowances As String, EmployeeTypeList As String, EmployeeStateCode As String, EmployeesAllowances As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance) Implements Interfaces.PR.IPR.ImportMonthlyAllowanceSheet
        ' The login employee must map to a user, because its UserID limits the server sheet to the
        ' employees that user can see.
        Dim User As Raldano.Daltedex.Entities.User = GetST().GetUserByEmployeeNumber(ClusterCode, LoginPropertyCode, LoginEmployeeNumber)
        Dim NonRecurringAllowances As List(Of Entities.Allowance) = GetNonRecurringAllowances(ClusterCode, PropertyCode).ToList
        Dim monthlyAllowancesSheet As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance) = GetEmployeesMonthlyAllowancesSheet(ClusterCode, PropertyCode, Paymonth, CurrencyCode, User.UserID, Allowances, EmployeeTypeList, EmployeeStateCode)
        Dim ImportList As New List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)
        Dim NotInServerAllowancesList As New Dictionary(Of String, Decimal?)
        For Each EmployeeAllowance In EmployeesAllowances
            ' SingleOrDefault throws if the server sheet holds two rows for one employee number.
            Dim OriginalEmployeeAllowance As Entities.Extensions.Views.Payroll.Sheets.Allowance = monthlyAllowancesSheet.Where(Function(x) x.EmployeeNumber = EmployeeAllowance.EmployeeNumber).SingleOrDefault

            ' A copy is iterated so that keys can be removed from the live dictionary inside the
            ' loop.
            Dim AllowancesList As List(Of KeyValuePair(Of String, Decimal?)) = EmployeeAllowance.AllowancesList.ToList
            For Each Allowance In AllowancesList
                If Not NonRecurringAllowances.Any(Function(x) x.AllowanceCode = Allowance.Key) Then
                    EmployeeAllowance.AllowancesList.Remove(Allowance.Key)
                End If
            Next
            ' Uploaded employees with no server row are dropped and never reach ImportList.
            If Not OriginalEmployeeAllowance Is Nothing Then
                Dim NotInServerAllowances As List(Of KeyValuePair(Of String, Decimal?)) = OriginalEmployeeAllowance.AllowancesList.ToList
                ' The server row is rebuilt with its own key set, taking uploaded values where
                ' they exist. For example, server {A:10, B:20} and upload {B:5, C:7} give {A:10,
                ' B:5}, and C is dropped because the server row lacks it.
                OriginalEmployeeAllowance.AllowancesList.Clear()
                For Each Allowance In NotInServerAllowances
                    If Not EmployeeAllowance.AllowancesList.Any(Function(x) x.Key = Allowance.Key) Then
                        OriginalEmployeeAllowance.AllowancesList.Add(Allowance.Key, Allowance.Value)
                    Else
                        Dim ExistingAllowance As KeyValuePair(Of String, Decimal?) = EmployeeAllowance.AllowancesList.Where(Function(x) x.Key = Allowance.Key).SingleOrDefault
                        OriginalEmployeeAllowance.AllowancesList.Add(ExistingAllowance.Key, ExistingAllowance.Value)

                    End If

                Next
                ImportList.Add(OriginalEmployeeAllowance)

            End If


        Next

        ' The returned rows are the server sheet's objects changed in place; nothing is written to
        ' the database here.
        Return ImportList
    End Function

End Class
End Namespace
