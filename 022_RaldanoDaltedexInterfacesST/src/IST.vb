Imports System.ServiceModel
Imports Raldano.Daltedex.Entities

''' <summary>
''' Settings service contract of the Daltedex line: properties, units, occupations, setups,
''' allowances and deductions, vacation types, users and back-office interfaces. It holds the
''' operations that the HR, PR and TK business classes call through GetST(). Only members that
''' carry OperationContract are service operations.
''' </summary>
<ServiceContract()>
Public Interface IST

    ''' <summary>
    ''' The ClusterCode and PropertyCode pair that leads most operations here matches the two
    ''' columns on which the HR code filters its rows. A few operations take only the cluster, a
    ''' whole entity, or no key at all.
    ''' </summary>
    <OperationContract()>
    Function GetProperty(ByVal ClusterCode As String, ByVal PropertyCode As String) As [Property]

    <OperationContract()>
    Function GetAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As AdminUnit

    ''' <summary>
    ''' These take a loaded AdminUnit instead of codes, so the caller must fetch the unit first, for
    ''' instance through GetAdminUnit. Parents come back as IQueryable and children as an already
    ''' built List.
    ''' </summary>
    <OperationContract()>
    Function GetParentAdminUnits(ByVal AdminUnit As AdminUnit) As IQueryable(Of AdminUnit)

    <OperationContract()>
    Function GetChildAdminUnits(ByVal AdminUnit As AdminUnit) As List(Of AdminUnit)

    <OperationContract()>
    Function GetOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As Occupation

    <OperationContract()>
    Function GetOccupationGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String, ByVal OccupationCode As String) As OccupationGrade

    <OperationContract()>
    Function GetGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String) As Grade

    ''' <summary>
    ''' The unit ID plus occupation code is the same pair that HR's budget lookup keys on. It sits
    ''' alongside the property's own codes.
    ''' </summary>
    <OperationContract()>
    Function GetUnitOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String) As UnitOccupation

    ''' <summary>
    ''' Plural getters such as this one return IQueryable sequences. Their singular partners, such
    ''' as GetEmployeeType, return one entity chosen by its code.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeType)

    <OperationContract()>
    Function GetEmployeeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String) As EmployeeType

    <OperationContract()>
    Function GetAttendanceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As AttendanceSetup

    <OperationContract()>
    Function GetShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShiftCode As String) As TKShift

    <OperationContract()>
    Function GetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)

    <OperationContract()>
    Function GetVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As VacationType

    <OperationContract()>
    Function GetPublicHolidays(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PublicHoliday)

    <OperationContract()>
    Function GetAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance)

    <OperationContract()>
    Function GetAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String) As Allowance

    ''' <summary>
    ''' This is keyed by an AllowanceKey rather than the AllowanceCode used by GetAllowance.
    ''' GetSignificantAllowance takes the same key at cluster level without a property.
    ''' </summary>
    <OperationContract()>
    Function GetPropertySignificantAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceKey As String) As PropertySignificantAllowance

    <OperationContract()>
    Function GetBonusSalarySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As BonusSalarySetup

    <OperationContract()>
    Function GetBonusSalaryRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BonusSalaryRule)

    <OperationContract()>
    Function GetIndemnitySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IndemnitySetup

    <OperationContract()>
    Function GetIndemnityRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IndemnityRule)

    <OperationContract()>
    Function GetMedicalInsuranceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MedicalInsuranceSetup

    <OperationContract()>
    Function GetServiceChargeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ServiceChargeSetup

    <OperationContract()>
    Function GetServiceChargePointRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SCPointRule)

    ''' <summary>
    ''' Unlike the other single-rule getters, this one is looked up by a salary amount rather than a
    ''' code. Callers pass a basic salary in place of an identifier.
    ''' </summary>
    <OperationContract()>
    Function GetServiceChargePointRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartBasicSalary As Decimal) As SCPointRule

    <OperationContract()>
    Function GetSocialSecuritySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As SocialSecuritySetup

    <OperationContract()>
    Function GetTicketSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As TicketSetup

    <OperationContract()>
    Function GetAgeGroups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AgeGroup)

    <OperationContract()>
    Function GetTicketSector(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String) As TicketSector

    <OperationContract()>
    Function GetTicketClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As TicketClass

    ''' <summary>
    ''' A ticket cost needs three codes at once. These are the sector, class and age group that
    ''' GetTicketSector, GetTicketClass and GetAgeGroups expose separately.
    ''' </summary>
    <OperationContract()>
    Function GetTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String) As TicketCost

    <OperationContract()>
    Function GetDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Deduction)

    ''' <summary>
    ''' This is the deduction counterpart of GetPropertySignificantAllowance, keyed by DeductionKey.
    ''' GetSignificantDeduction takes the same key without a property.
    ''' </summary>
    <OperationContract()>
    Function GetPropertySignificantDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionKey As String) As PropertySignificantDeduction

    <OperationContract()>
    Function GetIncomeTaxSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IncomeTaxSetup

    ''' <summary>
    ''' The document type is keyed by an Integer here, while most other setup codes in this contract
    ''' are strings.
    ''' </summary>
    <OperationContract()>
    Function GetOfficialDocumentType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OfficialDocumnetTypeCode As Integer) As OfficialDocumentType

    <OperationContract()>
    Function GetEmploymentCheckList(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmploymentCheckList)

    <OperationContract()>
    Function GetMainSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MainSetup

    <OperationContract()>
    Function GetBOVoucherTypeSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVoucherTypeSetup)

    <OperationContract()>
    Function GetBOAllowanceMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOAllowanceMapping)

    <OperationContract()>
    Function GetBODeductionMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BODeductionMapping)

    ''' <summary>
    ''' This converts an XML string of T values into TCode view objects for one property.
    ''' GetXMLFromTCodes goes the other way and takes only the cluster.
    ''' </summary>
    <OperationContract()>
    Function GetTCodesFromXML(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TValuesXML As String) As List(Of Entities.Extensions.Views.Setup.BackOffice.Mapping.TCode)

    <OperationContract()>
    Function GetXMLFromTCodes(ByVal ClusterCode As String, ByVal TCodeValues As List(Of Entities.Extensions.Views.Setup.BackOffice.Mapping.TCode)) As String

    <OperationContract()>
    Function GetHRSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As HRSetup

    <OperationContract()>
    Function GetPayrollSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollSetup

    <OperationContract()>
    Function GetCluster(ByVal ClusterCode As String) As Cluster

    <OperationContract()>
    Function GetUser(ByVal ClusterCode As String, ByVal UserID As Integer) As User

    ''' <summary>
    ''' A user can be found either by UserID within a cluster or by an employee number within a
    ''' property. The second form needs the property code as well.
    ''' </summary>
    <OperationContract()>
    Function GetUserByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As User

    <OperationContract()>
    Function GetUserFlags(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As Entities.Extensions.SystemViews.Rights.UserFlags

    ''' <summary>
    ''' This takes two property codes. EmployeePropertyCode and EmployeeNumber name the employee,
    ''' and PropertyCode names the property the flags are read for. GetUserFlags instead identifies
    ''' the person by UserID.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeFlags(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As Entities.Extensions.SystemViews.Rights.UserFlags

    <OperationContract()>
    Function GetDataBaseSchema(ByVal ClusterCode As String) As DBSchema

    <OperationContract()>
    Function GetScouterSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ScouterSetup

    <OperationContract()>
    Function GetTKLocation(ByVal ClusterCode As String, ByVal LocationID As Integer) As TKLocation

    <OperationContract()>
    Function GetBankExternalInterface() As String

    ''' <summary>
    ''' Both file exports are Subs, so the caller gets no result back. Over WCF, an exception raised
    ''' in the service reaches the caller as a fault. The voucher export adds ExportInLocalCurrency
    ''' and Append switches.
    ''' </summary>
    <OperationContract()>
    Sub CreateBankExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal Banks As String, ByVal BankBranchCode As String, ByVal ReferenceNumber As String)

    <OperationContract()>
    Function GetVoucherCommandText() As String

    <OperationContract()>
    Sub CreateBOVoucherExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal VoucherTypeCode As String, ByVal ExportInLocalCurrency As Boolean, ByVal Append As Boolean)

    <OperationContract()>
    Function GetMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollLaborSheet)

    <OperationContract()>
    Function GetMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollCasualSheet)

    <OperationContract()>
    Function GetMonthlyPayrollCasualSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayrollCasualSheet

    <OperationContract()>
    Function GetFakePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TargetDate As Date) As PayrollMonth

    ''' <summary>
    ''' The PayrollMonth returned by these getters carries the PayMonth string that other operations
    ''' take as their PayMonth argument. ValidateBudget passes CurrentPayMonth.PayMonth to
    ''' GetExchangeRateByMonth in exactly this way. HR also reads LastDate and MonthPayrollDays from
    ''' it when counting post-termination days.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth

    <OperationContract()>
    Function GetFirstPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth

    <OperationContract()>
    Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth

    <OperationContract()>
    Function GetPreviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth

    ''' <summary>
    ''' ValidateBudget converts a salary to the master currency as salary times the
    ''' employee-currency rate divided by the master-currency rate. For example, a salary of 1,000
    ''' at rate 2 against a master rate of 4 becomes 500. It turns the budget limits back into the
    ''' employee's currency with the rates swapped.
    ''' </summary>
    <OperationContract()>
    Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double

    ''' <summary>
    ''' As a Sub with no return value, this can only report a failed check by raising. A caller
    ''' treats normal completion as passing.
    ''' </summary>
    <OperationContract()>
    Sub ValidatePayrollMonthTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String)

    <OperationContract()>
    Function GetMonthlyPayrolls(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayroll)

    <OperationContract()>
    Function GetEmployeeMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayroll

    ''' <summary>
    ''' This overload and the three-argument one below share a .NET name. WCF needs unique operation
    ''' names within a contract, so the later one is published under the Name set on its attribute.
    ''' </summary>
    <OperationContract()>
    Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Boolean

    ''' <summary>
    ''' This takes a whole Employee instead of codes, like the HR termination helpers that read
    ''' Employee.TerminationDate and its CareerTerminations.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal Employee As Employee) As Boolean

    ''' <summary>
    ''' No cluster or property key is passed here. The calculation mode, entitled days, original
    ''' amount, month day counts and rounding settings all arrive as arguments.
    ''' </summary>
    <OperationContract()>
    Function GetCalculatedAmount(ByVal PayrollCalculationMode As Entities.Extensions.Constants.PayrollCalculationModes, ByVal EntitledDays As Decimal, ByVal OriginalAmount As Decimal, ByVal MonthCalendarDays As Integer, ByVal MonthPayrollDays As Decimal, ByVal ApplyRounding As Boolean, ByVal RoundingDecimals As Integer) As Decimal

    ''' <summary>
    ''' IncludeArchived is a plain switch over which employees enter the returned query. HR's budget
    ''' check passes False to its own GetEmployees of the same shape.
    ''' </summary>
    <OperationContract()>
    Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee)

    ''' <summary>
    ''' Clients bound to the wire name EmployeeIsBlocked2 depend on this Name value. Changing it
    ''' breaks them even though .NET callers still use the overloaded name.
    ''' </summary>
    <OperationContract(Name:="EmployeeIsBlocked2")>
    Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' This checks a vacation date range against the property's cut-off rules. It returns only True
    ''' or False, not the offending dates.
    ''' </summary>
    <OperationContract()>
    Function VacationViolatesCutOffPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationStartDate As Date, ByVal VacationEndDate As Date) As Boolean

    ''' <summary>
    ''' ValidateBudget uses the returned currency's FormatString to print the minimum and maximum
    ''' budget pay in the employee's own currency when it refuses a salary.
    ''' </summary>
    <OperationContract()>
    Function GetCurrency(ByVal CurrencyCode As String) As Currency

    ''' <summary>
    ''' The Commit flag has the same shape as the one HR's PostWFRequest hands to SaveChanges. The
    ''' from and to state strings pass request state codes such as the "P" that PostWFRequest
    ''' writes.
    ''' </summary>
    <OperationContract()>
    Sub PopulateWFRequestEventAndEmployeeNotifications(ByVal WFRequest As WFRequest, ByVal Signature As WFRequestSignature, ByVal EventTypeID As Integer, ByVal ChangedRequestStateFrom As String, ByVal ChangedRequestStateTo As String, ByVal ToEmployee As Employee, ByVal Commit As Boolean)

    <OperationContract()>
    Function GetProperties(ByVal ClusterCode As String) As IQueryable(Of [Property])

    <OperationContract()>
    Function GetEventTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventType)

    <OperationContract()>
    Function GetEventRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventRule)

    <OperationContract()>
    Function GetOvertimeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As OvertimeSetup

    <OperationContract()>
    Function GetWorkflowSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As WFSetup

    <OperationContract()>
    Function GetSignificantAllowance(ByVal ClusterCode As String, ByVal AllowanceKey As String) As SignificantAllowance

    <OperationContract()>
    Function GetSignificantDeduction(ByVal ClusterCode As String, ByVal DeductionKey As String) As SignificantDeduction

    ''' <summary>
    ''' The four ByRef dates are this Sub's only output. WCF sends their values back in the reply,
    ''' so the caller's variables are overwritten. The cut-off day and the vacation-day adjustment
    ''' switch are supplied by the caller rather than read from a setup.
    ''' </summary>
    <OperationContract()>
    Sub GetCalculatedMonthDates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByRef FirstDate As Date, ByRef LastDate As Date, ByRef StartDate As Date, ByRef EndDate As Date, ByVal MonthCutOffDay As Integer, ByVal AutoAdjustVacationDaysAccordingToCalendarDays As Boolean)

    <OperationContract()>
    Function GetDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionCode As String) As Deduction

    <OperationContract()>
    Function GetFunds(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Fund)

    ''' <summary>
    ''' The device is found by cluster and DeviceNumber alone, and it comes back as a Scouter setup
    ''' view rather than a stored entity. GetTKLocation is keyed the same way by LocationID.
    ''' </summary>
    <OperationContract()>
    Function GetTimeKeepingDeviceView(ByVal ClusterCode As String, ByVal DeviceNumber As Integer) As Entities.Extensions.Views.Setup.Scouter.Device

End Interface
