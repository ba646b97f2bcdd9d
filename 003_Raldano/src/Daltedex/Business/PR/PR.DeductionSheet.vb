' Reads monthly payroll deduction rows for one cluster, property and pay month and groups them
' into deduction sheet rows. It also inserts, updates and deletes single non-recurring deductions.
' Every lookup starts from GetMonthlyPayrollDeductions, and narrower lookups add further filters
' on top of it. Writes round the amount away from zero, validate the entity, and then pass it to
' MonthlyPayrollDeductionPrst along with the caller's Commit flag. Non-recurring rows always use
' the pay month as their ForMonth, so their single-row lookups pass PayMonth twice.
Imports Raldano.Core
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.PR.Contracts
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculations
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Business.TK.Contracts
Imports Raldano.Daltedex.Business.HR.Contracts
Imports Raldano.Daltedex.Business.ST.Contracts
Imports System.Transactions
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Base
Imports System.Linq.Expressions
Imports System.Data.Entity

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Payroll Sheets"

#Region "Deduction Sheet"
        ''' <summary>
        ''' Builds a query on top of the persistence layer's GetAll, so no filtering runs until the
        ''' result is enumerated. Callers can keep chaining Where clauses onto it before it
        ''' executes.
        ''' </summary>
        Private Function GetMonthlyPayrollDeductions(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of MonthlyPayrollDeduction)
            Dim MonthlyDeductionPrst As New MonthlyPayrollDeductionPrst(DataContext)
            Return MonthlyDeductionPrst.GetAll.Where(Function(Deduction) Deduction.ClusterCode = ClusterCode AndAlso Deduction.PropertyCode = PropertyCode AndAlso Deduction.PayMonth = PayMonth)
        End Function

        Private Function CreateDeductionSheet(DeductionsQry As IQueryable(Of MonthlyPayrollDeduction)) As List(Of Payroll.Sheets.Deduction)
            ' AsEnumerable makes the grouping run in memory rather than in the database. The group
            ' key holds every field copied into the sheet row, so source rows that agree on all of
            ' them collapse into one row, and rows that differ in any field stay separate, for
            ' example in ForMonth or Title. A null DeductionAmount becomes 0 before grouping, so a
            ' null row and a 0 row that agree otherwise merge into a single row with amount 0.
            ' EnableSheet is always False here.
            Dim Res = (From ven In DeductionsQry.AsEnumerable _
                       Let EnableSheet = False _
                       Let CalculatedAB = 0D _
                       Group By ClusterCode = ven.ClusterCode, PropertyCode = ven.PropertyCode, PayMonth = ven.PayMonth, ForMonth = ven.ForMonth, EmployeeNumber = ven.EmployeeNumber, _
                                DeductionCode = ven.DeductionCode, FullName = ven.FullName, EmployeeGroup = ven.EmployeeGroup, Occupation = ven.EmployeeOccupationDesc, Nationality = ven.EmployeeNationality, _
                                HireDate = ven.EmployeeHireDate, UnpaidLeave = ven.EmployeeUnpaidLeave, Title = ven.DeductionTitle, Description = ven.DeductionDesc, _
                                DeductionAmount = ven.DeductionAmount.GetValueOrDefault, EnableSheet, AddToPayroll = ven.AddToPayroll, StopSalary = ven.StopSalary Into Leaves = Group _
                       Select New Entities.Extensions.Views.Payroll.Sheets.Deduction With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .ForMonth = ForMonth, .EmployeeNumber = EmployeeNumber, _
                                                  .FullName = FullName, .DeductionCode = DeductionCode, .DeductionAmount = DeductionAmount, .EnableSheet = EnableSheet, _
                                                  .AddToPayroll = AddToPayroll, .StopSalary = StopSalary, .EmployeeGroup = EmployeeGroup, _
                                                  .Occupation = Occupation, .Nationality = Nationality, .HireDate = HireDate, _
                                                  .UnpaidLeave = UnpaidLeave, .Title = Title, .Description = Description}).ToList
            ' The list is empty when the query matches no rows.
            Return Res
        End Function
#End Region

#Region "Non-Recurring Deduction"

        Private Function GetMonthlyPayrollDeductionsByEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As IQueryable(Of MonthlyPayrollDeduction)
            ' Adds an employee filter to the cluster, property and pay month query; nothing runs
            ' until enumerated.
            Return GetMonthlyPayrollDeductions(ClusterCode, PropertyCode, PayMonth).Where(Function(Deduction) Deduction.EmployeeNumber = EmployeeNumber)
        End Function

        Public Function GetMonthlyPayrollDeduction(ClusterCode As String, Propertycode As String, PayMonth As String, ForMonth As String, DeductionCode As String, EmployeeNumber As String) As MonthlyPayrollDeduction Implements IPR.GetMonthlyPayrollDeduction
            ' Matches the full key, with ForMonth included. SingleOrDefault returns Nothing when
            ' no row matches and throws if more than one row does, so callers treat Nothing as
            ' "not found".
            Return GetMonthlyPayrollDeductions(ClusterCode, Propertycode, PayMonth).Where(Function(Deduction) Deduction.ForMonth = ForMonth AndAlso Deduction.DeductionCode = DeductionCode AndAlso Deduction.EmployeeNumber = EmployeeNumber).SingleOrDefault
        End Function

        Private Sub InsertNonRecurringDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DeductionCode As String, DeductionAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)
            ' ForMonth is set to PayMonth, which is the key shape the update and delete lookups
            ' expect for non-recurring rows.
            Dim NewMonthlyDeduction As New MonthlyPayrollDeduction With {.ClusterCode = ClusterCode, _
                                                                         .PropertyCode = PropertyCode, _
                                                                         .PayMonth = PayMonth, _
                                                                         .ForMonth = PayMonth, _
                                                                         .DeductionCode = DeductionCode, _
                                                                         .EmployeeNumber = EmployeeNumber _
                                                                        }
            ' Rounding happens before validation, so the negative check sees the stored value.
            ' With 2 decimals, 12.345 becomes 12.35, and -0.004 becomes -0.00, which is not below
            ' 0D and therefore passes.
            NewMonthlyDeduction.DeductionAmount = Math.Round(DeductionAmount, RoundingDecimals, MidpointRounding.AwayFromZero)
            ' Runs the field checks and the duplicate check before the insert, so a failed check
            ' leaves nothing queued.
            ValidateInsertMonthlyPayrollDeduction(NewMonthlyDeduction)
            Dim Prst As New MonthlyPayrollDeductionPrst(DataContext)
            Prst.Insert(NewMonthlyDeduction, Commit)
        End Sub

        Private Sub UpdateNonRecurringDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DeductionCode As String, DeductionAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)
            ' Looks up the row with ForMonth equal to PayMonth, matching how
            ' InsertNonRecurringDeduction stores it.
            Dim MonthlyDeductionToUpdate = GetMonthlyPayrollDeduction(ClusterCode, PropertyCode, PayMonth, PayMonth, DeductionCode, EmployeeNumber)
            ' Update never creates a row; a missing deduction raises EntityNotExistException.
            If MonthlyDeductionToUpdate Is Nothing Then Throw New EntityNotExistException
            MonthlyDeductionToUpdate.DeductionAmount = Math.Round(DeductionAmount, RoundingDecimals, MidpointRounding.AwayFromZero)
            ' Skips the duplicate check because none of the key fields change; only the amount is
            ' replaced.
            ValidateUpdateMonthlyPayrollDeduction(MonthlyDeductionToUpdate)
            Dim Prst As New MonthlyPayrollDeductionPrst(DataContext)
            Prst.Update(MonthlyDeductionToUpdate, Commit)
        End Sub

        Private Sub DeleteNonRecurringDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DeductionCode As String, Commit As Boolean)
            Dim MonthlyDeductionToDelete = GetMonthlyPayrollDeduction(ClusterCode, PropertyCode, PayMonth, PayMonth, DeductionCode, EmployeeNumber)
            ' A missing row raises EntityNotExistException instead of being ignored silently.
            If MonthlyDeductionToDelete Is Nothing Then Throw New EntityNotExistException
            ' Validation must finish before the delete, because a failed check is meant to leave
            ' the row untouched.
            ValidateDeleteMonthlyParollDeduction(MonthlyDeductionToDelete)
            Dim Prst As New MonthlyPayrollDeductionPrst(DataContext)
            Prst.Delete(MonthlyDeductionToDelete, Commit)
        End Sub


        Private Sub ValidateInsertMonthlyPayrollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            ValidateMonthlyPayrollDeduction(MonthlyDeduction)
            ' Searches by the new row's key, using PayMonth as ForMonth. Any existing match raises
            ' DuplicateKeyException naming DeductionCode, even when the amounts differ.
            Dim DuplicateChk = GetMonthlyPayrollDeduction(MonthlyDeduction.ClusterCode, MonthlyDeduction.PropertyCode, MonthlyDeduction.PayMonth, MonthlyDeduction.PayMonth, MonthlyDeduction.DeductionCode, MonthlyDeduction.EmployeeNumber)
            If DuplicateChk IsNot Nothing Then Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.DeductionCode))
        End Sub

        Private Sub ValidateUpdateMonthlyPayrollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            ValidateMonthlyPayrollDeduction(MonthlyDeduction)
        End Sub

        ''' <summary>
        ''' Fields are checked in a fixed order, and the first empty or null one raises
        ''' RequiredFieldException with that property's name.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            If String.IsNullOrEmpty(MonthlyDeduction.ClusterCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.ClusterCode))
            If String.IsNullOrEmpty(MonthlyDeduction.PropertyCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.PropertyCode))
            If String.IsNullOrEmpty(MonthlyDeduction.PayMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.PayMonth))
            If String.IsNullOrEmpty(MonthlyDeduction.ForMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.ForMonth))
            If String.IsNullOrEmpty(MonthlyDeduction.DeductionCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.DeductionCode))
            If String.IsNullOrEmpty(MonthlyDeduction.EmployeeNumber) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, String)(Function(T) T.EmployeeNumber))
            ' Zero is allowed. A null DeductionAmount also passes, because comparing Nothing with
            ' 0D gives Nothing, which the If treats as False. A negative amount raises
            ' InvalidValueException carrying the employee number.
            If MonthlyDeduction.DeductionAmount < 0D Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, Decimal?)(Function(T) T.DeductionAmount), MonthlyDeduction.EmployeeNumber)
            ' Runs only after every field check has passed, and receives the row's cluster,
            ' property, pay month and employee.
            ValidatePayrollMonthTransaction(MonthlyDeduction.ClusterCode, MonthlyDeduction.PropertyCode, MonthlyDeduction.PayMonth, MonthlyDeduction.EmployeeNumber)
        End Sub

        Private Sub ValidateDeleteMonthlyParollDeduction(MonthlyDeduction As MonthlyPayrollDeduction)
            ' The pay month transaction check runs first, so it can reject a delete before the
            ' calculated amount is looked at.
            ValidatePayrollMonthTransaction(MonthlyDeduction.ClusterCode, MonthlyDeduction.PropertyCode, MonthlyDeduction.PayMonth, MonthlyDeduction.EmployeeNumber)
            ' A positive CalculatedAmount blocks the delete, while a null one counts as 0 and
            ' allows it. The exception names DeductionAmount rather than CalculatedAmount.
            If MonthlyDeduction.CalculatedAmount.GetValueOrDefault > 0 Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollDeduction, Decimal?)(Function(T) T.DeductionAmount))
        End Sub
#End Region

#End Region

    End Class
End Namespace
