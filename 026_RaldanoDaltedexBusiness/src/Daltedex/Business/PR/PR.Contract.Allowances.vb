Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Persistence.DBContext

' IPR members on employee allowances and deductions, the monthly allowance sheet, the city ledger
' and the social security salary that the project's code calls (PR's own calculation and sheets,
' the property allowance request report); they follow the Bayan PR's operations of the same
' names, in Daltedex's types.
Namespace Daltedex.Business.PR
    Partial Public Class PR

#Region "Employee allowances and deductions"

        Public Function GetEmployeeAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeAllowance) Implements IPR.GetEmployeeAllowances
            Return New EmployeeAllowancePrst(DataContext).GetAll.Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.EmployeeNumber = EmployeeNumber)
        End Function

        Public Function GetEmployeeDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeDeduction) Implements IPR.GetEmployeeDeductions
            Return New EmployeeDeductionPrst(DataContext).GetAll.Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' Preview of the property allowances for the current payroll month in mode "ALL", for the
        ''' unit, occupation and grade given (not necessarily the employee's stored ones).
        ''' </summary>
        Public Function GetEmployeePropertyAllowancesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal EmployeeUnitID As Integer, ByVal EmployeeOccupationCode As String, ByVal EmployeeGradeCode As String) As List(Of EmployeeRecurringAllowance) Implements IPR.GetEmployeePropertyAllowancesView
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim PayrollSetup As PayrollSetup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
            Return GetEmployeePropertyAllowancesViewBeforeCalculation(Employee, CurrentPayrollMonth, "ALL", PayrollSetup, EmployeeUnitID, EmployeeOccupationCode, EmployeeGradeCode)
        End Function

#End Region

#Region "Monthly allowance sheet"

        ''' <summary>
        ''' The property's allowances that are not recurring; with a type, only the in-kind ones
        ''' (Inkind) or only the cash ones (any other type).
        ''' </summary>
        Public Function GetNonRecurringAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceType As AllowanceTypes?) As IQueryable(Of Allowance) Implements IPR.GetNonRecurringAllowances
            Dim IsInkind As Boolean = AllowanceType.HasValue AndAlso AllowanceType.Value = AllowanceTypes.Inkind
            Return From A In GetST().GetAllowances(ClusterCode, PropertyCode)
                   Where A.Recurring = False AndAlso (Not AllowanceType.HasValue OrElse A.Inkind = IsInkind)
        End Function

        ''' <summary>
        ''' All the property's non-recurring allowances, of either type.
        ''' </summary>
        Private Function GetNonRecurringAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance)
            Return GetNonRecurringAllowances(ClusterCode, PropertyCode, Nothing)
        End Function

        ''' <summary>
        ''' One row per employee the user may see (archived ones too when the month is closed) in
        ''' the currency, of the types (comma-separated codes, none for all) and in the state (none
        ''' for all), each with every allowance of the comma-separated list as a key: the amount of
        ''' the month's own entry (pay month and for month both the pay month), or Nothing without
        ''' one. The import merges uploaded amounts into these rows.
        ''' </summary>
        Public Function GetEmployeesMonthlyAllowancesSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal Allowances As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance) Implements IPR.GetEmployeesMonthlyAllowancesSheet
            Dim AllowanceCodes As List(Of String) = If(String.IsNullOrEmpty(Allowances), New List(Of String), Allowances.Split(","c).ToList)
            Dim EmployeeTypesList As List(Of String) = If(String.IsNullOrEmpty(EmployeeTypes), New List(Of String), EmployeeTypes.Split(","c).ToList)
            Dim Employees = (From E In GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth))
                             Where E.CurrencyCode = CurrencyCode AndAlso (EmployeeTypesList.Count = 0 OrElse EmployeeTypesList.Contains(E.EmployeeTypeCode)) AndAlso
                                   (String.IsNullOrEmpty(EmployeeStateCode) OrElse E.EmployeeStateCode = EmployeeStateCode)).ToList
            Dim MonthAllowances = (From A In New MonthlyPayrollAllowancePrst(DataContext).GetAll
                                   Where A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = PayMonth AndAlso A.ForMonth = PayMonth AndAlso
                                         AllowanceCodes.Contains(A.AllowanceCode)).ToList

            Dim Sheet As New List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)
            For Each E In Employees
                Dim Row As New Entities.Extensions.Views.Payroll.Sheets.Allowance With {
                    .ClusterCode = E.ClusterCode,
                    .PropertyCode = E.PropertyCode,
                    .PayMonth = PayMonth,
                    .EmployeeNumber = E.EmployeeNumber,
                    .EmployeeShortName = E.EmployeeShortName,
                    .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate,
                    .EmployeeStandardName = E.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate,
                    .EmployeeFullName = E.EmployeeFullName,
                    .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate,
                    .EmployeeStateCode = E.EmployeeStateCode,
                    .OnVacation = E.OnVacation,
                    .AllowancesList = New Dictionary(Of String, Decimal?)}
                For Each Code In AllowanceCodes.Distinct
                    Dim EmployeeNumber As String = E.EmployeeNumber, AllowanceCode As String = Code
                    Dim Entry = MonthAllowances.FirstOrDefault(Function(A) A.EmployeeNumber = EmployeeNumber AndAlso A.AllowanceCode = AllowanceCode)
                    Row.AllowancesList.Add(Code, If(Entry Is Nothing, Nothing, Entry.AllowanceAmount))
                Next
                Sheet.Add(Row)
            Next
            Return Sheet
        End Function

#End Region

#Region "City ledger"

        ''' <summary>
        ''' The entry of the document for the employee in the pay month, or Nothing.
        ''' </summary>
        Public Function GetCityLedger(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As MonthlyPayrollCityLedger Implements IPR.GetCityLedger
            Return New MonthlyPayrollCityLedgerPrst(DataContext).GetAll.Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = Propertycode AndAlso C.PayMonth = PayMonth AndAlso
                                                                                  C.DocumentNumber = DocumentNumber AndAlso C.EmployeeNumber = EmployeeNumber).SingleOrDefault
        End Function

#End Region

#Region "Social security salary"

        ''' <summary>
        ''' The employee's social security salary for the current payroll month, with the
        ''' membership given (which may not be saved yet) instead of the stored one.
        ''' </summary>
        Public Function GetEmployeeCalculatedSocialSecuritySalary(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecurityMember As Boolean) As Decimal Implements IPR.GetEmployeeCalculatedSocialSecuritySalary
            Dim Employee As Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim EmployeeMonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, CurrentPayrollMonth.PayMonth, EmployeeNumber)
            Dim ST = GetST()
            Return GetEmployeeCalculatedSocialSecuritySalary(Employee, CurrentPayrollMonth, EmployeeMonthlyPayroll, ST.GetSocialSecuritySetup(ClusterCode, PropertyCode), ST.GetPayrollSetup(ClusterCode, PropertyCode),
                                                             ST.GetServiceChargeSetup(ClusterCode, PropertyCode), ST.GetBonusSalarySetup(ClusterCode, PropertyCode), SocialSecurityMember)
        End Function

#End Region

    End Class
End Namespace
