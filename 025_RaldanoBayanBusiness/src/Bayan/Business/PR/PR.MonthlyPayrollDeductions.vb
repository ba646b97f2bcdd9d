' Bayan PR helpers for the monthly deductions sheet and the non-recurring monthly payroll deductions, which
' the other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Core
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.PR.Contracts
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculations
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Bayan.Business.TK.Contracts
Imports Raldano.Bayan.Business.HR.Contracts
Imports Raldano.Bayan.Business.ST.Contracts
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Base
Imports System.Linq.Expressions
Imports System.Data.Entity

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Builds one sheet row per employee from the query's rows and sums each deduction code's
        ''' amounts. The query runs once here (AsEnumerable), and the grouping is then done in
        ''' memory. Rows keep the order in which each employee first appears in the results.
        ''' </summary>
        Private Function CreateDeductionSheet(DeductionsQry As IQueryable(Of MonthlyPayrollDeduction)) As List(Of Payroll.Sheets.Deduction)
            ' One sheet line per employee: each deduction code with the summed one-off amount.
            Dim Res As New List(Of Payroll.Sheets.Deduction)
            For Each EmployeeRows In DeductionsQry.AsEnumerable.GroupBy(Function(D) D.EmployeeNumber)
                Dim First As MonthlyPayrollDeduction = EmployeeRows.First
                ' Cluster, property, pay month and employee fields are all read from the group's
                ' first row only. When that row has no MonthlyPayroll, no Employee is passed, so
                ' the row's name, state, unit and salary fields keep their defaults.
                Dim Row As Payroll.Sheets.Deduction = NewDeductionSheetRow(If(First.MonthlyPayroll IsNot Nothing, First.MonthlyPayroll.Employee, Nothing), First.ClusterCode, First.PropertyCode, First.PayMonth, First.EmployeeNumber)
                For Each Code In EmployeeRows.GroupBy(Function(D) D.DeductionCode)
                    ' A null amount counts as 0, so amounts 10, null and 5 under one code give 15.
                    ' Grouping by code first means each key is added once, which keeps
                    ' Dictionary.Add from throwing on a duplicate key.
                    Row.DeductionList.Add(Code.Key, Code.Sum(Function(D) D.DeductionAmount.GetValueOrDefault))
                Next
                Res.Add(Row)
            Next
            Return Res
        End Function

        ''' <summary>
        ''' One row per employee the user may see (archived ones too when the month is closed) in
        ''' the currency, of the types (comma-separated codes, none for all) and in the state (none
        ''' for all), each with every deduction of the comma-separated list as a key: the amount of
        ''' the month's own entry (pay month and for month both the pay month), or Nothing without
        ''' one. The import merges uploaded amounts into these rows.
        ''' </summary>
        Private Function GetEmployeesMonthlyDeductionsSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal Deductions As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Payroll.Sheets.Deduction)
            ' Empty or null text gives an empty list. Parts are not trimmed, so "A, B" yields "
            ' B", which will not match the code "B". With no codes, MonthDeductions ends up empty
            ' and every row has an empty DeductionList.
            Dim DeductionCodes As List(Of String) = If(String.IsNullOrEmpty(Deductions), New List(Of String), Deductions.Split(","c).ToList)
            Dim EmployeeTypesList As List(Of String) = If(String.IsNullOrEmpty(EmployeeTypes), New List(Of String), EmployeeTypes.Split(","c).ToList)
            ' Employees must match the currency exactly. An empty type list keeps every type, and
            ' an empty state keeps every state. The fourth argument is whether the pay month is
            ' closed.
            Dim Employees = (From E In GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth))
                             Where E.CurrencyCode = CurrencyCode AndAlso (EmployeeTypesList.Count = 0 OrElse EmployeeTypesList.Contains(E.EmployeeTypeCode)) AndAlso
                                   (String.IsNullOrEmpty(EmployeeStateCode) OrElse E.EmployeeStateCode = EmployeeStateCode)).ToList
            ' ForMonth = PayMonth keeps only the month's own entries and drops entries for other
            ' months booked in this pay month. The result is loaded once, and the loop below
            ' searches it in memory for each employee and code.
            Dim MonthDeductions = GetMonthlyPayrollDeductions(ClusterCode, PropertyCode, PayMonth).Where(Function(D) D.ForMonth = PayMonth AndAlso DeductionCodes.Contains(D.DeductionCode)).ToList

            Dim Sheet As New List(Of Payroll.Sheets.Deduction)
            For Each E In Employees
                Dim Row As Payroll.Sheets.Deduction = NewDeductionSheetRow(E, E.ClusterCode, E.PropertyCode, PayMonth, E.EmployeeNumber)
                ' Distinct stops Dictionary.Add from throwing when the list repeats a code, such
                ' as "A,A".
                For Each Code In DeductionCodes.Distinct
                    Dim EmployeeNumber As String = E.EmployeeNumber, DeductionCode As String = Code
                    ' If more than one entry matches the same employee and code, the first one
                    ' found is used.
                    Dim Entry = MonthDeductions.FirstOrDefault(Function(D) D.EmployeeNumber = EmployeeNumber AndAlso D.DeductionCode = DeductionCode)
                    ' A missing entry gives Nothing, while a stored zero gives 0. This lets
                    ' callers tell "no entry" apart from "zero amount".
                    Row.DeductionList.Add(Code, If(Entry Is Nothing, Nothing, Entry.DeductionAmount))
                Next
                Sheet.Add(Row)
            Next
            Return Sheet
        End Function

        ''' <summary>
        ''' Creates an empty sheet row. The key fields are passed separately from the employee, so a
        ''' row can still be built when no Employee is available; in that case the descriptive
        ''' fields keep their defaults.
        ''' </summary>
        Private Shared Function NewDeductionSheetRow(Employee As Employee, ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Payroll.Sheets.Deduction
            Dim Row As New Payroll.Sheets.Deduction With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = EmployeeNumber,
                                                          .DeductionList = New Dictionary(Of String, Decimal?)}
            If Employee IsNot Nothing Then
                Row.EmployeeShortName = Employee.EmployeeShortName
                Row.EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate
                Row.EmployeeStandardName = Employee.EmployeeStandardName
                Row.EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate
                Row.EmployeeFullName = Employee.EmployeeFullName
                Row.EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                Row.EmployeeStateCode = Employee.EmployeeStateCode
                Row.OnVacation = Employee.OnVacation
                ' A null UnitID becomes 0.
                Row.UnitID = Employee.UnitID.GetValueOrDefault
                Row.CurrentBasicSalary = Employee.CurrentBasicSalary
            End If
            Return Row
        End Function
        ''' <summary>
        ''' Looks up the month's own entry, where pay month and for month are both PayMonth. It
        ''' throws EntityNotExistException when the entry is missing and runs the delete checks
        ''' before deleting. Commit is passed straight to the persistence call, so a caller can
        ''' group several changes into one save.
        ''' </summary>
        Private Sub DeleteNonRecurringDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DeductionCode As String, Commit As Boolean)
            Dim MonthlyDeductionToDelete = GetMonthlyPayrollDeduction(ClusterCode, PropertyCode, PayMonth, PayMonth, DeductionCode, EmployeeNumber)
            If MonthlyDeductionToDelete Is Nothing Then Throw New EntityNotExistException
            ValidateDeleteMonthlyParollDeduction(MonthlyDeductionToDelete)
            Dim Prst As New MonthlyPayrollDeductionPrst(DataContext)
            Prst.Delete(MonthlyDeductionToDelete, Commit)
        End Sub
        ''' <summary>
        ''' SingleOrDefault returns Nothing when no entry matches and throws when more than one
        ''' matches. Insert, update and delete all use this lookup with ForMonth equal to PayMonth.
        ''' </summary>
        Public Function GetMonthlyPayrollDeduction(ClusterCode As String, Propertycode As String, PayMonth As String, ForMonth As String, DeductionCode As String, EmployeeNumber As String) As MonthlyPayrollDeduction
            Return GetMonthlyPayrollDeductions(ClusterCode, Propertycode, PayMonth).Where(Function(Deduction) Deduction.ForMonth = ForMonth AndAlso Deduction.DeductionCode = DeductionCode AndAlso Deduction.EmployeeNumber = EmployeeNumber).SingleOrDefault
        End Function
        ''' <summary>
        ''' Returns a query that has not run yet, filtered by cluster, property and pay month.
        ''' Callers add more filters to it before it executes. Each call creates a new persistence
        ''' object over the shared DataContext.
        ''' </summary>
        Private Function GetMonthlyPayrollDeductions(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of MonthlyPayrollDeduction)
            Dim MonthlyDeductionPrst As New MonthlyPayrollDeductionPrst(DataContext)
            Return MonthlyDeductionPrst.GetAll.Where(Function(Deduction) Deduction.ClusterCode = ClusterCode AndAlso Deduction.PropertyCode = PropertyCode AndAlso Deduction.PayMonth = PayMonth)
        End Function
        ''' <summary>
        ''' Creates the month's own entry, with ForMonth set to PayMonth. The amount is rounded
        ''' before validation, so the negative check sees the rounded value. For example, with 2
        ''' decimals, 12.345 becomes 12.35 because AwayFromZero rounds midpoints up, and 12.344
        ''' becomes 12.34.
        ''' </summary>
        Private Sub InsertNonRecurringDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DeductionCode As String, DeductionAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)
            Dim NewMonthlyDeduction As New MonthlyPayrollDeduction With {.ClusterCode = ClusterCode, _
                                                                         .PropertyCode = PropertyCode, _
                                                                         .PayMonth = PayMonth, _
                                                                         .ForMonth = PayMonth, _
                                                                         .DeductionCode = DeductionCode, _
                                                                         .EmployeeNumber = EmployeeNumber _
                                                                        }
            NewMonthlyDeduction.DeductionAmount = Math.Round(DeductionAmount, RoundingDecimals, MidpointRounding.AwayFromZero)
            ' The duplicate-key check happens inside this call, before the insert is attempted.
            ValidateInsertMonthlyPayrollDeduction(NewMonthlyDeduction)
            Dim Prst As New MonthlyPayrollDeductionPrst(DataContext)
            Prst.Insert(NewMonthlyDeduction, Commit)
        End Sub
        ''' <summary>
        ''' Changes only the amount of the existing own-month entry. It throws
        ''' EntityNotExistException when there is none and rounds the amount the same way as insert
        ''' does.
        ''' </summary>
        Private Sub UpdateNonRecurringDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DeductionCode As String, DeductionAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)
            Dim MonthlyDeductionToUpdate = GetMonthlyPayrollDeduction(ClusterCode, PropertyCode, PayMonth, PayMonth, DeductionCode, EmployeeNumber)
            If MonthlyDeductionToUpdate Is Nothing Then Throw New EntityNotExistException
            MonthlyDeductionToUpdate.DeductionAmount = Math.Round(DeductionAmount, RoundingDecimals, MidpointRounding.AwayFromZero)
            ValidateUpdateMonthlyPayrollDeduction(MonthlyDeductionToUpdate)
            Dim Prst As New MonthlyPayrollDeductionPrst(DataContext)
            Prst.Update(MonthlyDeductionToUpdate, Commit)
        End Sub

        ''' <summary>
        ''' Same base query as GetMonthlyPayrollDeductions, narrowed to one employee and still not
        ''' executed.
        ''' </summary>
        Private Function GetMonthlyPayrollDeductionsByEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As IQueryable(Of MonthlyPayrollDeduction)
            Return GetMonthlyPayrollDeductions(ClusterCode, PropertyCode, PayMonth).Where(Function(Deduction) Deduction.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' The payroll-month check runs first. After that, an entry whose CalculatedAmount is above
        ''' zero cannot be deleted, with null counted as 0. The error names the DeductionAmount
        ''' property.
        ''' </summary>
        Private Sub ValidateDeleteMonthlyParollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            ValidatePayrollMonthTransaction(MonthlyDeduction.ClusterCode, MonthlyDeduction.PropertyCode, MonthlyDeduction.PayMonth, MonthlyDeduction.EmployeeNumber)
            If MonthlyDeduction.CalculatedAmount.GetValueOrDefault > 0 Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, Decimal?)(Function(T) T.DeductionAmount))
        End Sub

        ''' <summary>
        ''' Runs the field checks first and then looks for an existing entry with the same key and
        ''' ForMonth equal to PayMonth. If one is found, it throws DuplicateKeyException naming
        ''' DeductionCode.
        ''' </summary>
        Private Sub ValidateInsertMonthlyPayrollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            ValidateMonthlyPayrollDeduction(MonthlyDeduction)
            Dim DuplicateChk = GetMonthlyPayrollDeduction(MonthlyDeduction.ClusterCode, MonthlyDeduction.PropertyCode, MonthlyDeduction.PayMonth, MonthlyDeduction.PayMonth, MonthlyDeduction.DeductionCode, MonthlyDeduction.EmployeeNumber)
            If DuplicateChk IsNot Nothing Then Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.DeductionCode))
        End Sub

        ''' <summary>
        ''' Update skips the duplicate check because the entry being changed already exists under
        ''' its key.
        ''' </summary>
        Private Sub ValidateUpdateMonthlyPayrollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            ValidateMonthlyPayrollDeduction(MonthlyDeduction)
        End Sub

        ''' <summary>
        ''' Required fields are checked in the order written, and the first empty one throws.
        ''' DeductionAmount is nullable: a null amount compared with 0 gives Nothing, which If
        ''' treats as False, so a null amount passes this check. Zero is allowed. The payroll-month
        ''' transaction check runs last.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            If String.IsNullOrEmpty(MonthlyDeduction.ClusterCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.ClusterCode))
            If String.IsNullOrEmpty(MonthlyDeduction.PropertyCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.PropertyCode))
            If String.IsNullOrEmpty(MonthlyDeduction.PayMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.PayMonth))
            If String.IsNullOrEmpty(MonthlyDeduction.ForMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.ForMonth))
            If String.IsNullOrEmpty(MonthlyDeduction.DeductionCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.DeductionCode))
            If String.IsNullOrEmpty(MonthlyDeduction.EmployeeNumber) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.EmployeeNumber))
            If MonthlyDeduction.DeductionAmount < 0D Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, Decimal?)(Function(T) T.DeductionAmount), MonthlyDeduction.EmployeeNumber)
            ValidatePayrollMonthTransaction(MonthlyDeduction.ClusterCode, MonthlyDeduction.PropertyCode, MonthlyDeduction.PayMonth, MonthlyDeduction.EmployeeNumber)
        End Sub

    End Class

End Namespace
