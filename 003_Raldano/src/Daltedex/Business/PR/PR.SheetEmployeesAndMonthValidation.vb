' Supports payroll entry sheets in two ways: it builds the lists of employees a sheet may show,
' and it checks whether a transaction may be recorded for an employee and month. The list
' functions split a comma-separated employee type filter and query the employees visible to the
' user, through the HR manager or the overtime helper. They keep only those matching the currency,
' type and state, then build basic detail views from the query. The validators form a chain: the
' date check calls the transaction check, which calls the closed-month check and then the
' blocked-employee check, each throwing on failure. The deduction helper recomputes an employee's
' monthly total deductions from a submitted sheet and saves it.
Imports System.Transactions
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.HR
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.HR
Imports System.Data.Entity

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Fields"
#End Region

#Region "Constructors"
#End Region

#Region "Methods"

#Region "Helper Methods"

        ''' <summary>
        ''' Rebuilds TotalDeductions from three parts: the TotalAmount of stored deductions whose
        ''' codes are not on the sheet, the values entered on the sheet, and the CalculatedAmount of
        ''' stored deductions whose codes are on the sheet. Commit is passed straight to
        ''' SaveChanges.
        ''' </summary>
        Private Sub UpdateEmployeeMonthlyPayrollTotalDeductions(ByVal MonthlyDeductionSheet As Sheets.Deduction,
                                                                ByVal Commit As Boolean)

            ' This is the payroll row whose TotalDeductions is overwritten below, found with the
            ' same cluster, property, month and employee as the sheet.
            Dim EmployeeMonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(MonthlyDeductionSheet.ClusterCode,
                                                                                     MonthlyDeductionSheet.PropertyCode,
                                                                                     MonthlyDeductionSheet.PayMonth,
                                                                                     MonthlyDeductionSheet.EmployeeNumber)
            ' The sheet's deduction codes split the employee's stored deductions into those this
            ' sheet owns and those that belong to other sheets.
            Dim sheetDeductionCodes As List(Of String) = (From Deduction In MonthlyDeductionSheet.DeductionList
                                                         Select Deduction.Key).ToList()

            ' For codes on this sheet, only the stored CalculatedAmount is kept, because the
            ' entered part comes from the sheet values added below. GetValueOrDefault turns the
            ' nullable sum into 0 when no row matches.
            Dim totalMonthlyDeductionForCurrentSheet = (From Deduction In GetMonthlyPayrollDeductionsByEmployee(MonthlyDeductionSheet.ClusterCode,
                                                                                                                MonthlyDeductionSheet.PropertyCode,
                                                                                                                MonthlyDeductionSheet.PayMonth,
                                                                                                                MonthlyDeductionSheet.EmployeeNumber)
                                                       Where sheetDeductionCodes.Contains(Deduction.DeductionCode)
                                                       Select Deduction.CalculatedAmount).Sum().GetValueOrDefault()

            ' Deductions from other sheets keep their full stored TotalAmount. The same employee
            ' deductions are fetched again, this time with the opposite filter.
            Dim totalMonthlyDeductionForOtherSheets = (From Deduction In GetMonthlyPayrollDeductionsByEmployee(MonthlyDeductionSheet.ClusterCode,
                                                                                                                MonthlyDeductionSheet.PropertyCode,
                                                                                                                MonthlyDeductionSheet.PayMonth,
                                                                                                                MonthlyDeductionSheet.EmployeeNumber)
                                                      Where Not sheetDeductionCodes.Contains(Deduction.DeductionCode)
                                                      Select Deduction.TotalAmount).Sum().GetValueOrDefault()

            ' Example: the sheet enters code A = 50, stored A has CalculatedAmount 10, and stored
            ' B has TotalAmount 30. The total is then 30 + 50 + 10 = 90, so the sheet's value
            ' replaces the old entered part of A.
            EmployeeMonthlyPayroll.TotalDeductions = totalMonthlyDeductionForOtherSheets + (From Deduction In MonthlyDeductionSheet.DeductionList
                                                                                            Select Deduction.Value).Sum() + totalMonthlyDeductionForCurrentSheet

            ' Whether the new total is persisted at once or left for a later commit depends on how
            ' SaveChanges treats Commit.
            Me.SaveChanges(Commit)

        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Gets the active employees for sheet
        ''' </summary>
        Public Function GetEmployeesBasicViewForSheets(ByVal ClusterCode As String,
                                                       ByVal PropertyCode As String,
                                                       ByVal UserID As String,
                                                       ByVal CurrencyCode As String,
                                                       ByVal EmployeeTypes As String,
                                                       ByVal EmployeeStateCode As String) As List(Of Global.Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IPR.GetEmployeesBasicViewForSheets

            Dim Employees As List(Of Global.Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)
            Dim AllowedEmployees As IQueryable(Of Employee)

            Dim employeeTypesList As New List(Of String)

            ' A null or empty EmployeeTypes leaves the list empty, and the filter below treats an
            ' empty list as no type restriction. Split does not trim, so "A,B" gives A and B, but
            ' "A, B" gives " B".
            If Not String.IsNullOrEmpty(EmployeeTypes) Then

                employeeTypesList = EmployeeTypes.Split(",").ToList()

            End If

            ' CInt throws if UserID is not numeric. Currency must match exactly, and an empty
            ' EmployeeStateCode accepts any state. This overload always passes False to the HR
            ' lookup, while the pay-month overload passes the month's closed status.
            AllowedEmployees = (From Employee In Me.GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, CInt(UserID), False)
                               Where Employee.CurrencyCode = CurrencyCode AndAlso (employeeTypesList.Count = 0 OrElse employeeTypesList.Contains(Employee.EmployeeTypeCode)) AndAlso (String.IsNullOrEmpty(EmployeeStateCode) OrElse EmployeeStateCode = Employee.EmployeeStateCode)
                               Select Employee)

            ' AllowedEmployees is still an unexecuted query at this point; it only runs when the
            ' view is built from it.
            Employees = Me.CreateEmployeesBasicDetailsView(AllowedEmployees)

            Return Employees

        End Function

        ''' <summary>
        ''' Gets the active employees for sheet in the given pay month
        ''' </summary>
        Public Function GetEmployeesBasicViewForSheets(ByVal ClusterCode As String,
                                                       ByVal PropertyCode As String,
                                                       ByVal UserID As String,
                                                       ByVal PayMonth As String,
                                                       ByVal CurrencyCode As String,
                                                       ByVal EmployeeTypes As String,
                                                       ByVal EmployeeStateCode As String) As List(Of Global.Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IPR.GetEmployeesBasicViewForSheets

            Dim Employees As List(Of Global.Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)
            Dim AllowedEmployees As IQueryable(Of Employee)

            Dim employeeTypesList As New List(Of String)

            ' Same parsing as the overload without a pay month: an empty filter means all employee
            ' types.
            If Not String.IsNullOrEmpty(EmployeeTypes) Then

                employeeTypesList = EmployeeTypes.Split(",").ToList()

            End If

            ' The month's closed status is forwarded to the HR lookup. This is the only difference
            ' from the overload without a pay month.
            Dim IsClosed As Boolean = PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth)
            ' The filter matches the first overload: exact currency, an optional type list and an
            ' optional state.
            AllowedEmployees = (From Employee In Me.GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, CInt(UserID), IsClosed)
                               Where Employee.CurrencyCode = CurrencyCode AndAlso (employeeTypesList.Count = 0 OrElse employeeTypesList.Contains(Employee.EmployeeTypeCode)) AndAlso (String.IsNullOrEmpty(EmployeeStateCode) OrElse EmployeeStateCode = Employee.EmployeeStateCode)
                               Select Employee)

            Employees = Me.CreateEmployeesBasicDetailsView(AllowedEmployees)

            Return Employees

        End Function

        ''' <summary>
        ''' Gets the active employees for sheet
        ''' </summary>
        Public Function GetEmployeesBasicViewForOvertimeSheets(ByVal ClusterCode As String,
                                                               ByVal PropertyCode As String,
                                                               ByVal OvertimeDate As DateTime,
                                                               ByVal UserID As String,
                                                               ByVal CurrencyCode As String,
                                                               ByVal EmployeeTypes As String,
                                                               ByVal EmployeeStateCode As String) As List(Of Global.Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IPR.GetEmployeesBasicViewForOvertimeSheets

            Dim Employees As List(Of Global.Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)
            Dim AllowedEmployees As IQueryable(Of Employee)

            Dim employeeTypesList As New List(Of String)

            If Not String.IsNullOrEmpty(EmployeeTypes) Then

                employeeTypesList = EmployeeTypes.Split(",").ToList()

            End If

            ' Unlike the other list functions, this one passes currency, type list and state into
            ' GetEmployeesForOvertimesheet rather than filtering here. That is why the query
            ' selects without a Where clause.
            AllowedEmployees = (From Employee In Me.GetEmployeesForOvertimesheet(ClusterCode, PropertyCode, OvertimeDate, UserID, CurrencyCode, employeeTypesList, EmployeeStateCode, False)
                               Select Employee)

            Employees = Me.CreateEmployeesBasicDetailsView(AllowedEmployees)

            Return Employees

        End Function

        ''' <summary>
        ''' Validates the given transaction for the given employee
        ''' </summary>
        Private Sub ValidatePayrollMonthTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String)

            ' The month is checked first, so a closed month raises
            ' TransactionInClosedMonthException even when the employee is also blocked.
            ValidatePayrollMonth(ClusterCode, PropertyCode, PayMonth)

            ' The blocked status is read through the ST manager; when it is set, the transaction
            ' is refused for this employee in every month.
            If Me.GetST().EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber) Then

                Throw New EmployeeIsBlockedException(EmployeeNumber)

            End If

        End Sub

        ''' <summary>
        ''' Validates the given transaction for the given employee.
        ''' Throws an exception if the transaction date is outside the month boundaries setted in payroll
        ''' </summary>
        Private Sub ValidatePayrollMonthTransactionByDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal TransactionDate As Date, ByVal EmployeeNumber As String)

            'First we need to validate that the month is opened and the employee is not blocked
            ValidatePayrollMonthTransaction(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

            ' The month row is needed for its start and end dates. A missing row raises
            ' InvalidValueException carrying the PayMonth property name.
            Dim PayrollMonth As PayrollMonth = Me.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            If PayrollMonth Is Nothing Then Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of PayrollMonth, String)(Function(T) T.PayMonth))

            ' Both bounds are inclusive: for a month running from the 1st to the 30th, a
            ' transaction on the 30th passes and one on the 31st throws.
            If TransactionDate < PayrollMonth.StartDate OrElse TransactionDate > PayrollMonth.EndDate Then

                Throw New ArgumentOutOfRangeException()

            ElseIf Not Me.TransactionwithinEmployeeWorkInterval(ClusterCode, PropertyCode, CStr(TransactionDate), EmployeeNumber) Then

                ' The work-interval check runs only for dates inside the month, and it receives
                ' the date as a string produced by CStr, which formats it by the current culture.
                Throw New TransactionOutsideEmployeeworkInterval()

            End If

        End Sub

        ''' <summary>
        ''' Validates the given transaction for the given employee is not in a closed month
        ''' </summary>
        Private Sub ValidatePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String)

            ' The same closed-month test decides which employees the pay-month list overload asks
            ' HR for, so sheets and validation share one notion of a closed month.
            If PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth) Then

                Throw New TransactionInClosedMonthException()

            End If

        End Sub

#End Region

#End Region

    End Class
End Namespace
