Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports System.Transactions

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits Base.BusinessManagerBase
        Implements IPR

#Region "Monthly Payroll Calculation"

#Region "GetEmployeeMonthlyPayrollTaxCalculation"
        ''' <summary>
        ''' Narrows the property's monthly tax calculation to one employee. The result is a query,
        ''' so an employee number with no rows gives an empty result rather than an error.
        ''' </summary>
        Private Function GetEmployeeMonthlyPayrollTaxCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As IQueryable(Of MonthlyPayrollTaxCalculation)
            Return GetMonthlyPayrollTaxCalculation(ClusterCode, PropertyCode, PayMonth).Where(Function(X) X.EmployeeNumber = EmployeeNumber)
        End Function
#End Region

#Region "ValidatePayrollCalculation"
        ''' <summary>
        ''' Validate Payroll Calculation
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        ''' <param name="PayMonth">PayMonth</param>
        Private Sub ValidatePayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String)
            'Check Allowances
            Dim UnMappedAllowanceslKeys = GetUnMappedSignificantAllowancesKeys(ClusterCode, PropertyCode)
            'Check Deduction
            Dim UnMapppedDeductionsKeys = GetUnMappeedSignificantDeductionsKeys(ClusterCode, PropertyCode, PayMonth)
            'Raise Error if Any of the significant data is not exist in the property data base
            If UnMappedAllowanceslKeys.Count > 0 OrElse UnMapppedDeductionsKeys.Count > 0 Then
                'Get Allowances Names
                Dim UnMappedAllowanceslNames As List(Of String) = GetUnMappedSignificantAllowancesNames(ClusterCode, UnMappedAllowanceslKeys)
                'Get Deduction Names
                Dim UnMapppedDeductionsNames As List(Of String) = GetUnMappedSignificantDeductionNames(ClusterCode, UnMapppedDeductionsKeys)
                'Raise error
                Throw New UnMappedSignificantData(UnMappedAllowanceslNames, UnMapppedDeductionsNames)
            End If
        End Sub
#End Region

#Region "GetUnMappedSignificantAllowancesKeys"
        ''' <summary>
        ''' Get UnMapped Significant Allowance Keys
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns> 
        Private Function GetUnMappedSignificantAllowancesKeys(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of String)
            'Declare Key List
            Dim AllowanceKeys As New List(Of String)
            'Get Bonus Salary Setup
            Dim BonusSalarySetup = GetST.GetBonusSalarySetup(ClusterCode, PropertyCode)
            'Check if Using Bonus Salary
            If BonusSalarySetup.UseBonuSalary Then
                'Chekt Bonus should be mapped
                Dim BonusAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "BON")
                'Chect if Bonus is Mapped
                If BonusAllowance Is Nothing Then AllowanceKeys.Add("BON")
            End If
            'Basic Salary Allowance if EndOfService should be mapped
            Dim BasciSalaryAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "BSD")
            'Check if Basic Salary is Mapped
            If BasciSalaryAllowance Is Nothing Then AllowanceKeys.Add("BSD")
            'Overtime Allowance if Over Time should be mapped
            Dim OvertimeAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "OVT")
            'Check if Overtime is Mapped
            If OvertimeAllowance Is Nothing Then AllowanceKeys.Add("OVT")
            'Check if there is an employee seted up as Return SS Allowance
            If IsReturnSocialSecurityAllowanceUsed(ClusterCode, PropertyCode) Then
                'Chekt Return SS allowance
                Dim ReturnSSAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "RSS")
                'Chect if ReturnSocialSecurity is Mapped
                If ReturnSSAllowance Is Nothing Then AllowanceKeys.Add("RSS")
            End If
            'Check if there is an employee seted up as Return TAX Allowance
            If IsReturnIncomeTaxAllowanceUsed(ClusterCode, PropertyCode) Then
                'Chekt Return Income tax allowance
                Dim ReturnIncomeTaxAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "RTX")
                'Chect if ReturnIncomeTax is Mapped
                If ReturnIncomeTaxAllowance Is Nothing Then AllowanceKeys.Add("RTX")
                'Check if Totals Allowance is Mapped
                Dim TotalsAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "TOT")
                'Check if Totals Allowance is Mapped
                If TotalsAllowance Is Nothing Then AllowanceKeys.Add("TOT")
            End If
            'Get Service Charge Setup
            Dim ServiceChargeSetup = GetST.GetServiceChargeSetup(ClusterCode, PropertyCode)
            'Check if Service Charge is used
            If ServiceChargeSetup.UseServiceCharge Then
                'Chekt Service Charge Allowance
                Dim ServiceChargeAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "SCH")
                'Check if Service Charge is Mapped
                If ServiceChargeAllowance Is Nothing Then AllowanceKeys.Add("SCH")
            End If
            'Get Ticket Setup
            Dim TicketSetup = GetST.GetTicketSetup(ClusterCode, PropertyCode)
            'Check if TicketAccruals is used
            If TicketSetup.UseTicketAccruals Then
                'Chekt Ticket Allowance
                Dim TicketAllowance = GetST.GetPropertySignificantAllowance(ClusterCode, PropertyCode, "TKT")
                'Check if Ticket is Mapped
                If TicketAllowance Is Nothing Then AllowanceKeys.Add("TKT")
            End If
            'Return Allowance Keys
            Return AllowanceKeys
        End Function
#End Region

#Region "IsReturnIncomeTaxAllowanceUsed"
        ''' <summary>
        ''' Check Is Return Income Tax Allowance Used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsReturnIncomeTaxAllowanceUsed(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            ' A single employee flagged ReturnIncomeTax makes both the RTX and TOT mappings
            ' required. With no such employee neither key is checked, even if unmapped.
            Dim ReturnIncomeTaxEmployees = GetHR.GetEmployees(ClusterCode, PropertyCode, False).Where(Function(x) x.ReturnIncomeTax = True)
            Return ReturnIncomeTaxEmployees.Count > 0
        End Function
#End Region

#Region "IsReturnSocialSecurityAllowanceUsed"
        ''' <summary>
        ''' Check Is Return Social Security Allowance Used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsReturnSocialSecurityAllowanceUsed(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            ' A single employee flagged SSReturn makes the RSS mapping required. With none, RSS is
            ' not checked.
            Dim ReturnSSEmployees = GetHR.GetEmployees(ClusterCode, PropertyCode, False).Where(Function(x) x.SSReturn = True)
            Return ReturnSSEmployees.Count > 0
        End Function
#End Region

#Region "GetUnMappedSignificantAllowancesNames"
        ''' <summary>
        ''' Get UnMapped Significant Allowances Names
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="AllowanceKeys">Allowance Keys</param>
        ''' <returns></returns>
        Private Function GetUnMappedSignificantAllowancesNames(ByVal ClusterCode As String, ByVal AllowanceKeys As List(Of String)) As List(Of String)
            'Declare Data
            Dim UnMappedAllowanceslNames As New List(Of String)
            ' Names are looked up by cluster only, because the key is by definition not mapped for
            ' the property. One name is added per key in key order, so the error lists them in the
            ' order the checks ran. An empty key list gives an empty name list.
            For Each AllowanceKey In AllowanceKeys
                'Get Significant Allowance
                Dim UnMappedAllowance = GetST.GetSignificantAllowance(ClusterCode, AllowanceKey)
                'Add Allowance Name
                UnMappedAllowanceslNames.Add(UnMappedAllowance.AllowanceDescription)
            Next
            'Return UnMappedAllowanceslNames
            Return UnMappedAllowanceslNames
        End Function
#End Region

#Region "GetUnMappedSignificantDeductionsKeys"
        ''' <summary>
        ''' Get UnMapped Significant Deductions Keys
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <param name="PayMonth">PayMonth</param>
        ''' <returns></returns>
        Private Function GetUnMappeedSignificantDeductionsKeys(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of String)
            'Declare Key List
            Dim UnMapppedDeductionsKeys As New List(Of String)
            'Check if Salary Advances Deduction is Used.
            If IsSalaryAdvancesDeductionUsed(ClusterCode, PropertyCode, PayMonth) Then
                'Check Advance Deduction is Mapped
                Dim AdvanceDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "ADV")
                'Check if Advance Deduction is NULL
                If AdvanceDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("ADV")
            End If
            'Check Basic Salary Deduction is Mapped
            Dim BasicSalaryDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "BSD")
            'Check if Basic Salary Deduction is NULL
            If BasicSalaryDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("BSD")
            'Check if there is an employee have Money Lend from City Legder.
            If IsCityLedgerDeductionUsed(ClusterCode, PropertyCode, PayMonth) Then
                'Check CityLedger Deduction is Mapped
                Dim CityLedgerDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "CLD")
                'Check if CityLedger Deduction is NULL
                If CityLedgerDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("CLD")
            End If
            'Check MedicalInsurance Deduction is Mapped
            Dim MedicalInsuranceDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "MDI")
            'Check if MedicalInsurance Deduction is NULL
            If MedicalInsuranceDeduction Is Nothing Then UnMapppedDeductionsKeys.Add("MDI")

            'Check if Social Security Deduction is Used and Not Mapped
            If IsSocialSecurityDeductionMapped(ClusterCode, PropertyCode) = False Then UnMapppedDeductionsKeys.Add("SSD")
            'Check if Income Tax Deduction is Used and Not Mapped
            If IsIncomeTaxDeductionMapped(ClusterCode, PropertyCode) = False Then UnMapppedDeductionsKeys.Add("TAX")
            'Return Deduction Keys
            Return UnMapppedDeductionsKeys
        End Function
#End Region

#Region "IsSocialSecurityDeductionMapped"
        ''' <summary>
        ''' To check is Social Security Deduction is Mapped if used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsSocialSecurityDeductionMapped(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            'Get Social Security Setup
            Dim SocialSecuritySetup = GetST.GetSocialSecuritySetup(ClusterCode, PropertyCode)
            'Check if Social Security Deduction is used
            If SocialSecuritySetup.UseSocialSecurity Then
                'Check if Social Security Deduction is Mapped
                Dim SocialSecurityDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD")
                'Check if Social Security Deduction is NULL
                If SocialSecurityDeduction Is Nothing Then Return False
            End If
            ' Returning True when social security is not in use means an unused deduction is never
            ' reported. Only a property that uses social security and lacks the SSD mapping gets
            ' False, which adds "SSD" to the unmapped list.
            Return True
        End Function
#End Region

#Region "IsIncomeTaxDeductionMapped"
        ''' <summary>
        ''' To check is Income Tax Deduction is Mapped if used
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <returns></returns>
        Private Function IsIncomeTaxDeductionMapped(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean
            'Get Income Tax Setup
            Dim IncomeTaxSetup = GetST.GetIncomeTaxSetup(ClusterCode, PropertyCode)
            'Check if Income Tax Deduction is used
            If IncomeTaxSetup.UseIncomeTax Then
                'Check if Income Tax Deduction is Mapped
                Dim IncomeTaxDeduction = GetST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "TAX")
                'Check if Income Tax Deduction is NULL
                If IncomeTaxDeduction Is Nothing Then Return False
            End If
            ' Returning True when income tax is not in use means the TAX mapping is only demanded
            ' from properties whose income tax setup has UseIncomeTax set.
            Return True
        End Function
#End Region

#Region "IsSalaryAdvancesDeductionUsed"
        ''' <summary>
        ''' To check is Salary Advances Deduction is used.
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <param name="PayMonth">PayMonth</param>
        ''' <returns></returns>
        Private Function IsSalaryAdvancesDeductionUsed(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean
            'Check if there is an employee with Salary Advance
            Dim SalaryAdvances = GetMonthlyPayrollAdvances(ClusterCode, PropertyCode, PayMonth)
            ' Any salary advance in this pay month makes the ADV mapping required. In a month with
            ' no advances, a missing ADV mapping does not block the run.
            Return SalaryAdvances.Count > 0
        End Function
#End Region

#Region "IsCityLedgerDeductionUsed"
        ''' <summary>
        ''' To check is Is City Ledger Deduction Used.
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="PropertyCode">PropertyCode</param>
        ''' <param name="PayMonth">PayMonth</param>
        ''' <returns></returns>
        Private Function IsCityLedgerDeductionUsed(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean
            'Check if there is an employee have Money Lend from City Legder.
            Dim CityLedgerRecords = GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth)
            ' Any city ledger record in this pay month makes the CLD mapping required. In a month
            ' with none, a missing CLD mapping does not block the run.
            Return CityLedgerRecords.Count > 0
        End Function
#End Region

#Region "GetUnMappedSignificantDeductionNames"
        ''' <summary>
        ''' Get UnMapped Deduction Names.
        ''' </summary>
        ''' <param name="ClusterCode">ClusterCode</param>
        ''' <param name="DeductionKeys">Deduction Keys</param>
        ''' <returns></returns>
        Private Function GetUnMappedSignificantDeductionNames(ByVal ClusterCode As String, ByVal DeductionKeys As List(Of String)) As List(Of String)
            'Declare Data
            Dim UnMappedDeductionNames As New List(Of String)
            ' Names are looked up by cluster only, because the key is not mapped for the property.
            ' Output keeps key order, one name per key, and an empty key list gives an empty list.
            For Each DeductionKey In DeductionKeys
                'Get Significant Deduction
                Dim UnMappedDeduction = GetST.GetSignificantDeduction(ClusterCode, DeductionKey)
                'Add Deduction Name
                UnMappedDeductionNames.Add(UnMappedDeduction.DeductionDescription)
            Next
            'Return UnMappedDeductionNames
            Return UnMappedDeductionNames
        End Function
#End Region

#End Region

#Region "PayrollLog"
        ''' <summary>
        ''' Validation runs before the persistence object is created, so a log with a missing
        ''' required field throws RequiredFieldException and is never passed to Insert. Commit is
        ''' handed through unchanged.
        ''' </summary>
        Private Sub InsertPayrollLog(ByVal PayrollLog As PayrollLog, ByVal Commit As Boolean)
            'Validate Insert Payroll Log
            ValidateInsertPayrollLog(PayrollLog)
            'Insert Payroll Log Prst
            Dim PayrollLogPrst = New DBContext.PayrollLogPrst(DataContext)
            'Insert 
            PayrollLogPrst.Insert(PayrollLog, Commit)
        End Sub
#End Region

#Region "Validate"
        ''' <summary>
        ''' Only the shared field checks run here. ValidatePayrollLog stays free of insert-only
        ''' rules so it can be reused.
        ''' </summary>
        Private Sub ValidateInsertPayrollLog(ByVal PayrollLog As PayrollLog)
            'Validate Payroll Log
            ValidatePayrollLog(PayrollLog)
        End Sub
#End Region

#Region "ValidatePayrollLog"
        ''' <summary>
        ''' Fields are checked in the order ClusterCode, PropertyCode, PayMonth, EmployeeNumber, and
        ''' the first empty one throws. A log with several empty fields reports only the first. Null
        ''' and empty strings both fail; a string of spaces passes.
        ''' </summary>
        Private Sub ValidatePayrollLog(ByVal PayrollLog As PayrollLog)
            'Check ClusterCode Field
            If String.IsNullOrEmpty(PayrollLog.ClusterCode) Then
                ' The field name is passed as a lambda over the property rather than as text, so
                ' renaming the property is caught at compile time.
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of PayrollLog, String)(Function(T) T.ClusterCode))
            End If
            'Check PropertyCode Field
            If String.IsNullOrEmpty(PayrollLog.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of PayrollLog, String)(Function(T) T.PropertyCode))
            End If
            'Check PayMonth Field
            If String.IsNullOrEmpty(PayrollLog.PayMonth) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of PayrollLog, String)(Function(T) T.PayMonth))
            End If
            'Check EmployeeNumber Field
            If String.IsNullOrEmpty(PayrollLog.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of PayrollLog, String)(Function(T) T.EmployeeNumber))
            End If
        End Sub
#End Region

#Region "ValidatePayrollLogEmployee"
        ''' <summary>
        ''' Required fields are checked first, so the history query never runs for an employee
        ''' record with an empty cluster or property. The month comes from the PayMonth argument,
        ''' not from the employee record. The query matches log employees of the same cluster and
        ''' property whose parent log has that month and whose StateID is 1.
        ''' </summary>
        Private Sub ValidateInsertPayrollLogEmployee(ByVal PayrollLogEmployee As PayrollLogEmployee, ByVal PayMonth As String)
            'Validate Payroll Log Employee
            ValidatePayrollLogEmployee(PayrollLogEmployee)
            'Check is Employee is processed in the paymonth
            Dim EmployeeProcessedBefore = GetPayrollLogEmployees(PayrollLogEmployee.ClusterCode, PayrollLogEmployee.PropertyCode) _
                                            .Where(Function(X) X.PayrollLog.PayMonth = PayMonth AndAlso
                                                               X.StateID = 1)
            If EmployeeProcessedBefore.Count > 0 Then
            End If
        End Sub

        ''' <summary>
        ''' No month is checked here, because the employee record is matched to a month through its
        ''' PayrollLog. The insert check takes the month as a separate argument. The first empty
        ''' field of ClusterCode, PropertyCode and EmployeeNumber throws.
        ''' </summary>
        Private Sub ValidatePayrollLogEmployee(ByVal PayrollLogEmployee As PayrollLogEmployee)
            'Check ClusterCode Field
            If String.IsNullOrEmpty(PayrollLogEmployee.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of PayrollLogEmployee, String)(Function(T) T.ClusterCode))
            End If
            'Check PropertyCode Field
            If String.IsNullOrEmpty(PayrollLogEmployee.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of PayrollLogEmployee, String)(Function(T) T.PropertyCode))
            End If
            'Check EmployeeNumber Field
            If String.IsNullOrEmpty(PayrollLogEmployee.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of PayrollLogEmployee, String)(Function(T) T.EmployeeNumber))
            End If
        End Sub
#End Region

#Region "GetPayrollLogEmployees"
        ''' <summary>
        ''' Returns a query filtered to one cluster and property, not a loaded list. Callers such as
        ''' the insert check add their own filters, and nothing runs until the result is enumerated.
        ''' </summary>
        Private Function GetPayrollLogEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PayrollLogEmployee)
            ' Get PayrollLogEmployee Prst
            Dim PayrollLogEmployeePrst As New DBContext.PayrollLogEmployeePrst(DataContext)
            'Get PayrollLogEmployee
            Return PayrollLogEmployeePrst.GetAll().Where(Function(PayrollLogEmployee) PayrollLogEmployee.ClusterCode = ClusterCode AndAlso PayrollLogEmployee.PropertyCode = PropertyCode)
        End Function
#End Region

#Region "GetPayrollLog"
        ''' <summary>
        ''' Returns a query filtered to one cluster and property. Further filters added by a caller
        ''' become part of the same query, and nothing runs until the result is enumerated.
        ''' </summary>
        Private Function GetPayrollLog(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PayrollLog)
            ' Get PayrollLog Prst
            Dim PayrollLogPrst As New DBContext.PayrollLogPrst(DataContext)
            'Get PayrollLog
            Return PayrollLogPrst.GetAll().Where(Function(PayrollLog) PayrollLog.ClusterCode = ClusterCode AndAlso PayrollLog.PropertyCode = PropertyCode)
        End Function
#End Region

    End Class
End Namespace
