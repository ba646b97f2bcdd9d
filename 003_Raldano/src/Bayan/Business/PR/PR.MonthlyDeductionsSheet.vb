' Builds, saves and imports per-employee monthly deduction sheets for payroll.
' GetMonthlyDeductionsSheet narrows the month's payroll deductions to the employees the user can
' see and to the requested currency, state, deduction codes and employee types, then shapes them
' into sheets. UpdateMonthlyDeductionSheet writes one sheet back as non-recurring deductions,
' refreshes the payroll totals and saves once through SaveChanges(Commit).
' ImportMonthlyDeductionSheet overlays imported amounts onto the sheets currently built for the
' same filters and returns the merged sheets.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Interfaces.PR.IPR


        Public Function GetMonthlyDeductionsSheet(ClusterCode As String, Propertycode As String, PayMonth As String, CurrencyCode As String, UserID As Integer, DeductionList As List(Of String), EmployeeTypeList As List(Of String), EmployeeStateCode As String) As List(Of Views.Payroll.Sheets.Deduction) Implements Interfaces.PR.IPR.GetMonthlyDeductionsSheet

            'Insure all not nothing list
            If EmployeeTypeList Is Nothing Then
                ' An empty list is later read as "no filter", so a list passed as Nothing matches
                ' every value instead of failing on Count.
                EmployeeTypeList = New List(Of String)()
            End If
            If DeductionList Is Nothing Then
                DeductionList = New List(Of String)()
            End If

            Dim Employees = GetHR().GetEmployeesByUserID(ClusterCode, Propertycode, UserID, True)
            ' A Nothing or empty state code keeps every employee; otherwise only employees whose
            ' EmployeeStateCode equals it are kept.
            Employees = Employees.Where(Function(E) String.IsNullOrEmpty(EmployeeStateCode) OrElse E.EmployeeStateCode = EmployeeStateCode)
            Dim AllDeductions = GetMonthlyPayrollDeductions(ClusterCode, Propertycode, PayMonth)
            ' A deduction is kept only if its employee survived the filters above, its currency
            ' matches, its amount is set and above zero, and its code and employee type are in the
            ' lists or the lists are empty. For example, DeductionList {"LOAN"} with an empty type
            ' list keeps only LOAN rows, for any employee type.
            Dim SheetDeductions = AllDeductions.Where(Function(Deductions) Employees.Any(Function(x) x.EmployeeNumber = Deductions.EmployeeNumber) _
                              AndAlso Deductions.MonthlyPayroll.Employee.CurrencyCode = CurrencyCode _
                              AndAlso Deductions.DeductionAmount.HasValue _
                              AndAlso Deductions.DeductionAmount > 0 _
                              AndAlso (DeductionList.Count = 0 OrElse DeductionList.Contains(Deductions.DeductionCode)) _
                              AndAlso (EmployeeTypeList.Count = 0 OrElse EmployeeTypeList.Contains(Deductions.MonthlyPayroll.Employee.EmployeeTypeCode)))
            Return CreateDeductionSheet(SheetDeductions)
        End Function


        Public Sub UpdateMonthlyDeductionSheet(MonthlyDeductionSheet As Views.Payroll.Sheets.Deduction, Commit As Boolean) Implements Interfaces.PR.IPR.UpdateMonthlyDeductionSheet
            ' An unknown employee stops the save before any deduction is touched.
            Dim Employee = GetHR().GetEmployee(MonthlyDeductionSheet.ClusterCode, MonthlyDeductionSheet.PropertyCode, MonthlyDeductionSheet.EmployeeNumber)
            If Employee Is Nothing Then
                Throw New EmployeeNotExistsException
            End If
            Dim LastModifiedDeduction As MonthlyPayrollDeduction = Nothing
            ' The employee's monthly payroll is prepared before the per-code lookups below.
            PrepareEmployeeMonthlyPayrollForSheets(MonthlyDeductionSheet.ClusterCode, MonthlyDeductionSheet.PropertyCode, MonthlyDeductionSheet.PayMonth, MonthlyDeductionSheet.EmployeeNumber, True)
            For Each Deduction In MonthlyDeductionSheet.DeductionList
                LastModifiedDeduction = GetMonthlyPayrollDeduction(MonthlyDeductionSheet.ClusterCode, MonthlyDeductionSheet.PropertyCode, MonthlyDeductionSheet.PayMonth, MonthlyDeductionSheet.PayMonth, Deduction.Key, MonthlyDeductionSheet.EmployeeNumber)
                ' With no stored deduction for this code, only a non-zero amount is inserted; a
                ' zero needs no row.
                If LastModifiedDeduction Is Nothing Then
                    If Deduction.Value <> 0 Then
                        InsertNonRecurringDeduction(MonthlyDeductionSheet.ClusterCode, MonthlyDeductionSheet.PropertyCode, MonthlyDeductionSheet.PayMonth, MonthlyDeductionSheet.EmployeeNumber, Deduction.Key, Deduction.Value, Employee.Currency.CurrencyDecimals, False)
                    End If
                    Continue For
                End If

                If Deduction.Value <> 0 Then
                    UpdateNonRecurringDeduction(MonthlyDeductionSheet.ClusterCode, MonthlyDeductionSheet.PropertyCode, MonthlyDeductionSheet.PayMonth, MonthlyDeductionSheet.EmployeeNumber, Deduction.Key, Deduction.Value, Employee.Currency.CurrencyDecimals, False)
                Else
                    ' A zero on an existing row deletes it only when it has no calculated amount.
                    ' With a calculated amount of 50, the row is instead updated to 0, so that
                    ' amount is not lost.
                    If LastModifiedDeduction.CalculatedAmount.GetValueOrDefault = 0 Then
                        DeleteNonRecurringDeduction(MonthlyDeductionSheet.ClusterCode, MonthlyDeductionSheet.PropertyCode, MonthlyDeductionSheet.PayMonth, MonthlyDeductionSheet.EmployeeNumber, Deduction.Key, False)
                    Else
                        UpdateNonRecurringDeduction(MonthlyDeductionSheet.ClusterCode, MonthlyDeductionSheet.PropertyCode, MonthlyDeductionSheet.PayMonth, MonthlyDeductionSheet.EmployeeNumber, Deduction.Key, 0, Employee.Currency.CurrencyDecimals, False)
                    End If
                End If
            Next
            ' Totals are refreshed after the loop, so they cover every code changed above.
            UpdateEmployeeMonthlyPayrollTotalDeductions(MonthlyDeductionSheet, False)
            SaveChanges(Commit)
        End Sub


        Public Function ImportMonthlyDeductionSheet(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, Paymonth As String, CurrencyCode As String, Deductions As String, EmployeeTypeList As String, EmployeeStateCode As String, EmployeesDeductions As List(Of Views.Payroll.Sheets.Deduction)) As List(Of Views.Payroll.Sheets.Deduction) Implements Interfaces.PR.IPR.ImportMonthlyDeductionSheet
            ' The login user's UserID limits the current sheets to the employees that user can
            ' see.
            Dim User = GetST().GetUserByEmployeeNumber(ClusterCode, LoginPropertyCode, LoginEmployeeNumber)

            Dim AllNonrecurrs = GetNonRecurringDeductions(ClusterCode, PropertyCode).ToList
            Dim EmployeesSheetList = GetEmployeesMonthlyDeductionsSheet(ClusterCode, PropertyCode, Paymonth, CurrencyCode, User.UserID, Deductions, EmployeeTypeList, EmployeeStateCode)
            Dim ReturnedValue As New List(Of Views.Payroll.Sheets.Deduction)

            For Each Item In EmployeesDeductions
                ' SingleOrDefault throws if two current sheets share an employee number.
                Dim EmpSheet = EmployeesSheetList.Where(Function(x) x.EmployeeNumber = Item.EmployeeNumber).SingleOrDefault

                ' The list is copied so codes can be removed while looping. Codes that are not
                ' non-recurring deductions of this cluster and property are dropped from the
                ' import.
                For Each i In Item.DeductionList.ToList
                    If Not AllNonrecurrs.Any(Function(x) x.DeductionCode = i.Key) Then
                        Item.DeductionList.Remove(i.Key)
                    End If
                Next
                If Not EmpSheet Is Nothing Then
                    Dim EmpInnerSheetList = EmpSheet.DeductionList.ToList
                    ' The sheet is rebuilt in its existing key order, and only codes it already
                    ' has are kept. With a sheet {A:10, B:5} and an import {B:8, C:3}, the result
                    ' is {A:10, B:8}.
                    EmpSheet.DeductionList.Clear()
                    For Each i In EmpInnerSheetList
                        If Not Item.DeductionList.Any(Function(x) x.Key = i.Key) Then
                            EmpSheet.DeductionList.Add(i.Key, i.Value)
                        Else
                            Dim result = Item.DeductionList.Where(Function(x) x.Key = i.Key).SingleOrDefault
                            EmpSheet.DeductionList.Add(result.Key, result.Value)
                        End If
                    Next
                    ' Imported employees with no current sheet are left out of the result.
                    ReturnedValue.Add(EmpSheet)
                End If
            Next
            Return ReturnedValue
        End Function
    End Class

End Namespace
