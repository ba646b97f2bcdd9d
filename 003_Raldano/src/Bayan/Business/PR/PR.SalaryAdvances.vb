' Salary advances for a payroll month are built into sheets, validated, inserted, and checked
' before deletion here, and non-recurring allowances are listed. On insert,
' InstantiateAdvanceEntity sets the key fields and a rounded amount. InsertAdvance then validates
' the record, prepares the employee's monthly payroll and stages the insert. Changes are saved
' only when the caller passes commit. The sheet builder attaches each advance's basic salary from
' the matching monthly payroll row.
Imports Raldano.Core
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region "Salary Advances"

#Region "Sheets"

    Private Function CreateSalaryAdvanceSheet(ClusterCode As String, PropertyCode As String, MonthlyPayrollAdvanceQry As IQueryable(Of MonthlyPayrollAdvance)) As List(Of Advance)

        Dim WorkflowSetup = Me.GetST.GetWorkflowSetup(ClusterCode, PropertyCode)

        ' The group join works as a left outer join, so each advance appears once even without a
        ' payroll row on the four keys. In that case FirstOrDefault yields the default basic
        ' salary. AsEnumerable moves the rest of the query into memory.
        Dim results = (From MonthlyPayrollAdvance In MonthlyPayrollAdvanceQry
                       Group Join MonthlyPayroll In Me.DataContext.MonthlyPayrolls
                           On MonthlyPayrollAdvance.ClusterCode Equals MonthlyPayroll.ClusterCode _
                               And MonthlyPayrollAdvance.PropertyCode Equals MonthlyPayroll.PropertyCode _
                               And MonthlyPayrollAdvance.PayMonth Equals MonthlyPayroll.PayMonth _
                               And MonthlyPayrollAdvance.EmployeeNumber Equals MonthlyPayroll.EmployeeNumber
                           Into MonthlyPayroll = Group
                       Select New With {.MonthlyPayrollAdvance = MonthlyPayrollAdvance,
                                        .BasicSalaryAmount = (From Payroll In MonthlyPayroll
                                                            Select Payroll.BasicSalary).FirstOrDefault}).AsEnumerable

        ' Rows are sorted by employee number, and the currency is read from each advance's
        ' Employee, so every advance needs a related Employee.
        Return (From row In results
                Order By row.MonthlyPayrollAdvance.EmployeeNumber
                Select New Advance With {.MonthlyPayrollAdvance = row.MonthlyPayrollAdvance, .Currency = row.MonthlyPayrollAdvance.Employee.Currency, .BasicSalaryAmount = row.BasicSalaryAmount}).
                    ToList
    End Function

#End Region

#Region "Insert"

#Region "Helpers"

    ''' <summary>
    ''' Key fields are set before SetAdvanceEntityData runs, because it looks up the employee by
    ''' ClusterCode, PropertyCode and EmployeeNumber.
    ''' </summary>
    Private Function InstantiateAdvanceEntity(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String, AdvanceAmount As Decimal,
                                              RequestID As Integer?) As MonthlyPayrollAdvance

        Dim AdvanceEntity = New MonthlyPayrollAdvance() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode,
                                                              .PayMonth = PayMonth, .DocumentNumber = DocumentNumber,
                                                              .EmployeeNumber = EmployeeNumber, .WFRequestID = RequestID}

        SetAdvanceEntityData(AdvanceEntity, AdvanceAmount)

        Return AdvanceEntity

    End Function

    Private Sub ValidateInsertSalaryAdvance(Advance As MonthlyPayrollAdvance)

        ValidateAdvance(Advance)

        ' The duplicate lookup uses the full five-part key. It runs only on insert, because
        ' ValidateUpdateSalaryAdvance does not make this check.
        Dim a = GetAdvance(Advance.ClusterCode, Advance.PropertyCode, Advance.PayMonth, Advance.DocumentNumber, Advance.EmployeeNumber)
        If a IsNot Nothing Then
            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, String)(Function(T) T.EmployeeNumber))
        End If

    End Sub

    Private Sub ValidateUpdateSalaryAdvance(Advance As MonthlyPayrollAdvance)

        ValidateAdvance(Advance)

    End Sub

    ''' <summary>
    ''' Fields are checked in order and only the first failure is thrown. A null amount counts as
    ''' missing, and an amount of 0 or -5 is rejected as invalid.
    ''' </summary>
    Private Sub ValidateAdvance(Advance As MonthlyPayrollAdvance)

        If String.IsNullOrEmpty(Advance.ClusterCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, String)(Function(T) T.ClusterCode))

        ElseIf String.IsNullOrEmpty(Advance.PropertyCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, String)(Function(T) T.PropertyCode))

        ElseIf String.IsNullOrEmpty(Advance.PayMonth) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, String)(Function(T) T.PayMonth))

        ElseIf String.IsNullOrEmpty(Advance.DocumentNumber) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, String)(Function(T) T.DocumentNumber))

        ElseIf String.IsNullOrEmpty(Advance.EmployeeNumber) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, String)(Function(T) T.EmployeeNumber))

        ElseIf Not Advance.AdvanceAmount.HasValue Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, Decimal?)(Function(T) T.AdvanceAmount))

        ElseIf Advance.AdvanceAmount <= 0 Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAdvance, Decimal?)(Function(T) T.AdvanceAmount))

        End If

        ' The payroll-month and amount-limit checks run only after every required field is
        ' present.
        ValidatePayrollMonthTransaction(Advance.ClusterCode, Advance.PropertyCode, Advance.PayMonth, Advance.EmployeeNumber)

        ValidateSalaryAdvanceAmount(Advance.ClusterCode, Advance.PropertyCode, Advance.PayMonth, Advance.EmployeeNumber, Advance.AdvanceAmount, Advance.DocumentNumber)

    End Sub

#End Region

    Private Sub SetAdvanceEntityData(AdvanceEntity As MonthlyPayrollAdvance, AdvanceAmount As Decimal)

        Dim Employee = GetHR.GetEmployee(AdvanceEntity.ClusterCode, AdvanceEntity.PropertyCode, AdvanceEntity.EmployeeNumber)
        ' If no employee is found, AdvanceAmount stays unset, so ValidateAdvance later rejects it
        ' as a required field.
        If Employee Is Nothing Then
        Else
            ' The amount is rounded to the employee's currency decimals, away from zero. With 2
            ' decimals, 150.125 becomes 150.13, where banker's rounding would give 150.12.
            AdvanceEntity.AdvanceAmount = Math.Round(AdvanceAmount, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
        End If

    End Sub

    ''' <summary>
    ''' Steps run in order: validate, prepare the employee's payroll, stage the insert, then save.
    ''' Passing commit False lets a caller batch several inserts into one save.
    ''' </summary>
    Private Sub InsertAdvance(Advance As MonthlyPayrollAdvance, commit As Boolean)

        ValidateInsertSalaryAdvance(Advance)

        PrepareEmployeeMonthlyPayrollForSheets(Advance.ClusterCode, Advance.PropertyCode, Advance.PayMonth, Advance.EmployeeNumber, False)

        'Insert advance
        Dim advanceSvc = New MonthlyPayrollAdvancePrst(DataContext)
        ' The insert is staged without committing, so the commit flag below alone decides when
        ' changes are saved.
        advanceSvc.Insert(Advance, commit:=False)

        If commit Then Me.SaveChanges(commit)

    End Sub

#End Region

#Region "Delete"

    ''' <summary>
    ''' Deletion checks only the payroll month, not the required fields or amount rules.
    ''' </summary>
    Private Sub ValidateDeleteSalaryAdvance(Advance As MonthlyPayrollAdvance)

        ValidatePayrollMonth(Advance.ClusterCode, Advance.PropertyCode, Advance.PayMonth)

    End Sub

#End Region

#Region "Getters"

    Private Function GetTotalSalaryAdvances(ClusterCode As String, PropertyCode As String,
                                   PayMonth As String, EmployeeNumber As String) As Decimal

        ' Sums the employee's advances for the month. GetValueOrDefault turns a null sum from an
        ' empty set into 0.
        Return (From Advance In GetMonthlyPayrollAdvances(ClusterCode, PropertyCode, PayMonth)
                Where Advance.EmployeeNumber = EmployeeNumber
                Select Advance.AdvanceAmount).Sum.GetValueOrDefault

    End Function

    Public Function GetNonRecurringAllowances(ClusterCode As String, PropertyCode As String, AllowanceType As AllowanceTypes?) As IQueryable(Of Entities.Allowance) Implements IPR.GetNonRecurringAllowances

        ' IsInkind is true only when Inkind is requested. With no type given, the Inkind filter is
        ' skipped; any other type returns only allowances that are not in-kind.
        Dim IsInkind As Boolean = AllowanceType.HasValue AndAlso AllowanceType.Value = AllowanceTypes.Inkind

        Return From Allowance In GetST.GetAllowances(ClusterCode, PropertyCode)
               Where Allowance.Recurring = False AndAlso (AllowanceType Is Nothing OrElse Allowance.Inkind = IsInkind)

    End Function

#End Region

#End Region

End Class
End Namespace
