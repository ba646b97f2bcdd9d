' Declares the WCF service contract for the HR service: employee records and their sub-records
' (education, previous jobs, dependants, custody, documents, allowances), tickets, vacations and
' balances, terminations, movements, suspensions, overtime and attendance sheets, and posting of
' workflow requests. Most operations locate data by a ClusterCode and PropertyCode pair, usually
' narrowed by an EmployeeNumber string. Reads come back in three shapes: IQueryable entity
' queries, List views built for screens, or single entities and scalars. Many writes take a Commit
' flag, and SaveChanges exposes saving as an operation of its own. Overloads are told apart on the
' wire by explicit operation names with numeric suffixes, and two members carry no
' OperationContract, so they can be called only in-process.
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports System.ServiceModel

''' <summary>
''' ServiceContract makes the interface a WCF contract, and only members that also carry
''' OperationContract become operations. WCF needs operation names to be unique within a contract,
''' and by default an operation is named after its method, so every overload below except the first
''' of its group sets Name. Operations default to request-reply, so a Sub still blocks until the
''' service answers, and an exception thrown by the service reaches the caller as a fault.
''' </summary>
<ServiceContract()>
Public Interface IHR

    ''' <summary>
    ''' Saving is its own operation here, next to the Commit flag that many mutators below accept.
    ''' Whether work left unsaved by one WCF call is still pending when SaveChanges arrives in a
    ''' later call depends on the service's instancing mode.
    ''' </summary>
    <OperationContract()>
    Sub SaveChanges(Commit As Boolean)

    ''' <summary>
    ''' Same cluster and property inputs as HumanResourcesBlocked below, plus a logged-in user id,
    ''' so this answer can vary with the user asking. The parameter name, spelling included, is the
    ''' element name a WCF client sends.
    ''' </summary>
    <OperationContract()>
    Function HRBlocked(ClusterCode As String, PropertyCode As String, LogedinUserID As Integer) As Boolean

    ''' <summary>
    ''' Takes no user, so it answers for the cluster and property as a whole.
    ''' </summary>
    <OperationContract()>
    Function HumanResourcesBlocked(ClusterCode As String, PropertyCode As String) As Boolean

    ''' <summary>
    ''' Block and Release take the same cluster, property and user triple and return nothing. A
    ''' caller learns the resulting state only through the two Boolean queries above.
    ''' </summary>
    <OperationContract()>
    Sub BlockHumanResources(ClusterCode As String, PropertyCode As String, UserID As Integer)

    ''' <summary>
    ''' Mirrors BlockHumanResources argument for argument. Passing the same triple keeps the two
    ''' calls about the same cluster, property and user.
    ''' </summary>
    <OperationContract()>
    Sub ReleaseHumanResources(ClusterCode As String, PropertyCode As String, UserID As Integer)

#Region "Employee"

    ''' <summary>
    ''' Returns one Employee entity located by the three-part key (cluster, property, employee
    ''' number) that most operations in this contract use.
    ''' </summary>
    <OperationContract()>
    Function GetEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Employee

    ''' <summary>
    ''' UserID is a String here, while the Basic view variants below take an Integer. A caller
    ''' holding an integer id of 42 passes "42" to this operation and 42 to the others.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As String, IncludeArchived As Boolean) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns a single summarized view for one employee rather than a list. The list operations
    ''' below return lists of this same view type.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeSummarizedMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails

    ''' <summary>
    ''' Returns IQueryable instead of a list. An in-process caller can chain Where or Select onto
    ''' the result, and the combined query runs only when it is enumerated.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesWithMonthlyPaymentDuration(ClusterCode As String, PropertyCode As String, UserID As Integer) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    ''' <summary>
    ''' The result is an enum value, not a Boolean, so callers compare against its members instead
    ''' of testing true or false.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeState(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As EmployeeStateEnum

    ''' <summary>
    ''' Takes whole Employee and PayrollMonth entities instead of key strings. Over WCF these ByVal
    ''' arguments are serialized one way, so any change the service makes to them never returns to
    ''' the caller. In-process they are shared references.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHiredInClosedMonth(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth) As Boolean

    ''' <summary>
    ''' Needs only the Employee entity, because the months come back as a list of PayrollMonth
    ''' entities.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(Employee As Entities.Employee) As List(Of Entities.PayrollMonth)

    ''' <summary>
    ''' Scoped by cluster alone, with no PropertyCode. The result can therefore span every property
    ''' in the cluster.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByClusterCode(ClusterCode As String, IncludeArchived As Boolean) As IQueryable(Of Entities.Employee)

    ''' <summary>
    ''' The "Current" variants drop the IncludeArchived flag that their siblings take.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesByClusterCode(ClusterCode As String) As IQueryable(Of Entities.Employee)

    ''' <summary>
    ''' The core employee query for one property. IncludeArchived is the only switch the caller
    ''' controls.
    ''' </summary>
    <OperationContract()>
    Function GetEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    <OperationContract()>
    Function GetCurrentEmployees(ClusterCode As String, PropertyCode As String) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    ''' <summary>
    ''' Terminated employees get their own query. Archived rows are still filtered by
    ''' IncludeArchived.
    ''' </summary>
    <OperationContract()>
    Function GetTerminatedEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    ''' <summary>
    ''' The ByUserID variants add an Integer UserID between the property code and IncludeArchived,
    ''' so the result can differ by user for the same property.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    <OperationContract()>
    Function GetCurrentEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    <OperationContract()>
    Function GetTerminatedEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    ''' <summary>
    ''' Views come in two shapes, BasicDetails and SummarizedMainDetails. Each shape has Current,
    ''' Terminated and Archived lists, and each list has a variant with a trailing UnitID. None of
    ''' these takes IncludeArchived, because the choice of method already fixes the population.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    <OperationContract()>
    Function GetArchivedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' UnitID is the only addition over GetCurrentEmployeesBasicView. The same pattern holds for
    ''' the other ByUnitID members in this group.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    <OperationContract()>
    Function GetArchivedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns the richer SummarizedMainDetails view for the same populations the Basic view group
    ''' covers.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetArchivedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetCurrentEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetArchivedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    ''' <summary>
    ''' The pay month is passed as a String here. Other operations take a PayrollMonth entity, so
    ''' callers must supply the month in whatever text form the service stores.
    ''' </summary>
    <OperationContract()>
    Function IsEmployeeBlocked(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As Boolean

    ''' <summary>
    ''' Two Booleans sit side by side at the end. Under positional calls, swapping IncludeArchived
    ''' and IncludeChildrenAdminUnitEmployees still compiles, so named arguments are the reliable
    ''' way to call this.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByUnitID(ClusterCode As String, PropertyCode As String, UnitID As Integer, IncludeArchived As Boolean, IncludeChildrenAdminUnitEmployees As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    ''' <summary>
    ''' Returns a query of employees rather than a single entity, so callers must handle zero or
    ''' several rows.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeReportingTo(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    ''' <summary>
    ''' A Boolean only; the contract returns no session, token or reason for a refusal.
    ''' </summary>
    <OperationContract()>
    Function EmployeeCanLogin(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, LoginPassword As String) As Boolean

    ''' <summary>
    ''' AdminUnits is ByRef, so besides the Boolean the method hands back a list of unit views. Over
    ''' WCF the list travels in both the request and the reply, and the caller's variable is
    ''' replaced by the list that comes back.
    ''' </summary>
    <OperationContract()>
    Function EmployeeIsUnitHead(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, ByRef AdminUnits As List(Of Entities.Extensions.Views.Setup.Organization.AdminUnit.BasicDetails)) As Boolean

    ''' <summary>
    ''' The login employee is identified by its own property code and number, kept separate from
    ''' PropertyCode, so the viewer and the viewed employees need not belong to the same property.
    ''' </summary>
    <OperationContract()>
    Function GetRecruitedEmployeesView(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    ''' <summary>
    ''' Same inputs as GetRecruitedEmployeesView with a trailing UnitID.
    ''' </summary>
    <OperationContract()>
    Function GetRecruitedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetRecruitedEmployeesBasicDetailsView(ClusterCode As String, PropertyCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' The argument order differs from the other operations: LoginEmployeePropertyCode and
    ''' LoginEmployeeNumber come before PropertyCode. All three are Strings, so a positional call
    ''' that swaps them still compiles.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByLoginEmployeeNumber(ClusterCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, PropertyCode As String, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee)

    ''' <summary>
    ''' Returns the MainDetails view, the same type that InsertEmployeeMainDetails and
    ''' UpdateEmployeeMainDetails accept below, so a read-edit-write round trip needs no conversion.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails

    ''' <summary>
    ''' The number comes back as a String and depends on EmployeeTypeCode, so employees of different
    ''' types can draw from different sequences.
    ''' </summary>
    <OperationContract()>
    Function GetNextEmployeeNumberByEmployeeTypeCode(ClusterCode As String, PropertyCode As String, EmployeeTypeCode As String) As String

    ''' <summary>
    ''' A Sub with no ByRef outputs, so a failed check can reach the caller only as an exception (a
    ''' fault over WCF). It takes the previous and current payroll months as entities, so the caller
    ''' must load both first.
    ''' </summary>
    <OperationContract()>
    Sub ValidateEmployeeStartDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, EmployeeStartDate As Date, PreviousPayrollMonth As Entities.PayrollMonth, CurrentPayrollMonth As Entities.PayrollMonth)

    ''' <summary>
    ''' Insert and Update take the whole MainDetails view plus the acting UserID. The record's key
    ''' therefore travels inside the view, not as separate parameters.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeMainDetails(MainDetailsView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer)

    <OperationContract()>
    Sub UpdateEmployeeMainDetails(MainDetailsView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer)

    ''' <summary>
    ''' Takes cluster, property, currency and salary. SalaryUnderWage further down asks the same
    ''' kind of question with an extra CountryCode.
    ''' </summary>
    <OperationContract()>
    Function SalaryIsUnderMinimumWage(ClusterCode As String, PropertyCode As String, CurrencyCode As String, Salary As Decimal) As Boolean

    ''' <summary>
    ''' Returns nothing, so its verdict arrives only as an exception. Two Decimal salaries are
    ''' separated by EmployeeTypeCode, which keeps a positional swap of the original and current
    ''' values from matching a wrong but compatible slot.
    ''' </summary>
    <OperationContract()>
    Sub ValidateEmployeeSalary(Clustercode As String, PropertyCode As String, OriginalCurrenctBasicSalary As Decimal, EmployeeTypeCode As String, CurrentBasicSalary As Decimal, UserID As Integer)

    ''' <summary>
    ''' Scoped by cluster alone, unlike nearly every other check in the contract.
    ''' </summary>
    <OperationContract()>
    Function IsRucruitmentUsed(ClusterCode As String) As Boolean

    ''' <summary>
    ''' Asks about a single employee, so it needs the full three-part key, unlike IsRucruitmentUsed
    ''' above.
    ''' </summary>
    <OperationContract()>
    Function IsRucruitedEmployeeInApprovalCycle(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' Get and Update work on the same CheckList view type, so the list can be read, edited and
    ''' sent back unchanged in shape.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCheckListView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.CheckList)

    ''' <summary>
    ''' Takes only the list, with no cluster, property or employee parameters. Each item must carry
    ''' its own key, and an empty list names no employee at all.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeCheckList(EmployeeCheckListView As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.CheckList))

    ''' <summary>
    ''' The view type name is spelled PersonalInforamtion. Callers must use that spelling, and the
    ''' update below takes the same type.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePersonalInformationView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.PersonalInforamtion

    ''' <summary>
    ''' Takes only the view, so the employee key travels inside it.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePersonalInformation(PersonalInformationView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.PersonalInforamtion)

    ''' <summary>
    ''' Returns one balance row per item in a list, so an employee can have several balances at
    ''' once.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationBalancesView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.VacationBalance)

    ''' <summary>
    ''' Returns bank entities for a whole property. The per-employee view form follows.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeSalaryTransfersByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeBank)

    ''' <summary>
    ''' Per-employee view counterpart of the property-wide EmployeeBank query above.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeSalaryTransfersView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer)

    ''' <summary>
    ''' The first overload keeps the default operation name UpdateEmployeeSalaryTransfers.
    ''' In-process, a call with five arguments binds here and a call with six binds to the overload
    ''' below.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeSalaryTransfers(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SalaryTransfers As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer), UserID As Integer)

    ''' <summary>
    ''' Adds ApplyUserValidation. Name UpdateEmployeeSalaryTransfers2 is needed because WCF cannot
    ''' expose two operations with the same name.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeSalaryTransfers2")>
    Sub UpdateEmployeeSalaryTransfers(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SalaryTransfers As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer), UserID As Integer, ApplyUserValidation As Boolean)

    ''' <summary>
    ''' Read side for the degree operations that follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeEducationView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.Education)

    ''' <summary>
    ''' Carries the degree file as a byte array plus a type string. The bytes travel inside the
    ''' message, so large files count against the binding's message size limits.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeDegree(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DegreeYear As Integer, CountryCode As String, DegreeCode As String, Specialty As String, Institute As String, DegreeDocument() As Byte, DegreeDocumentType As String, Commit As Boolean)

    ''' <summary>
    ''' Carries both the new DegreeYear and OriginalDegreeYear, so a caller that edits the year must
    ''' also send the year as it was before the edit.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDegree(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DegreeYear As Integer, CountryCode As String, DegreeCode As String, Specialty As String, Institute As String, DegreeDocument() As Byte, DegreeDocumentType As String, OriginalDegreeYear As Integer, Commit As Boolean)

    ''' <summary>
    ''' Addresses the degree by the employee key plus DegreeYear alone, the same value Update
    ''' receives as OriginalDegreeYear.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeDegree(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DegreeYear As Integer, Commit As Boolean)

    ''' <summary>
    ''' Read side for the previous job operations that follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePreviousJobsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.EmployeeProfile.PreviousJob)

    ''' <summary>
    ''' Same pattern as the degree operations, with StartDate in the role DegreeYear plays there.
    ''' EndDate is a plain Date, not nullable, so every previous job needs an end date.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument() As Byte, PreviousJobDocumentType As String, Commit As Boolean)

    ''' <summary>
    ''' OriginalStartDate sits after the document fields. It is a Date like StartDate and EndDate,
    ''' so a positional slip between them compiles without complaint.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument() As Byte, PreviousJobDocumentType As String, OriginalStartDate As Date, Commit As Boolean)

    ''' <summary>
    ''' Addresses the job by the employee key and StartDate only, matching OriginalStartDate in the
    ''' update.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, Commit As Boolean)

    ''' <summary>
    ''' Returns every dependant of one employee as main-detail views.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDependantMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails)

    ''' <summary>
    ''' Dependants are numbered with an Integer under their employee. GetNewEmployeeDependantNumber
    ''' further down supplies the next number.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As Raldano.Daltedex.Entities.EmployeeDependant

    ''' <summary>
    ''' Updates the whole dependant list in one call and records the acting login employee by
    ''' property code and number.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependantsMainDetails(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, EmployeeDependantsMainDetailsView As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails), LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Returns the view that the share calculation and both update overloads below consume.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMedicalInsuranceDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails

    ''' <summary>
    ''' A Sub that returns its two results through ByRef Decimals. Over WCF both values are sent in
    ''' the request and overwritten from the reply, so whatever the caller puts in them beforehand
    ''' is not part of the result.
    ''' </summary>
    <OperationContract()>
    Sub GetEmployeeCalculatedMedicalInsuranceShares(EmployeeMedicalInsuranceDetails As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal)

    ''' <summary>
    ''' The variant with login employee parameters. The two-parameter-free form is exposed as
    ''' UpdateEmployeeMedicalInsuranceDetails2 near the end of the contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeMedicalInsuranceDetails(EmployeeMedicalInsuranceDetails As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails, LoginPropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Read side for the custody operations that follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCustodyView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.Custody)

    ''' <summary>
    ''' TurnInDate is a nullable DateTime, so a custody item can be recorded without a turn-in date.
    ''' Lost is a separate flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeCustody(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CustItemCode As String, CustDate As Date, Notes As String, TurnInDate As DateTime?, Lost As Boolean, Commit As Boolean)

    ''' <summary>
    ''' Both CustItemCode and CustDate have Original counterparts, so either part of the custody key
    ''' can be changed by one update.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeCustody(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CustItemCode As String, CustDate As Date, Notes As String, TurnInDate As DateTime?, Lost As Boolean, OriginalCustItemCode As String, OriginalCustDate As Date, Commit As Boolean)

    ''' <summary>
    ''' Addresses custody by employee key, item code and custody date, the same pair Update receives
    ''' as originals.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeCustody(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CustItemCode As String, CustDate As Date, Commit As Boolean)

    ''' <summary>
    ''' Read side for the official document operations that follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeOfficialDocumentsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument)

    ''' <summary>
    ''' The whole document view is passed, so the document type and its content travel inside it.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, Commit As Boolean)

    ''' <summary>
    ''' OriginalDocumentTypeCode is a String here, while DeleteEmployeeOfficialDocument takes
    ''' DocumentTypeCode as an Integer. A caller holding code 3 sends "3" to update and 3 to delete.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, OriginalDocumentTypeCode As String, Commit As Boolean)

    ''' <summary>
    ''' Integer document type code; see the type note on the update above.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As Integer, Commit As Boolean)

    ''' <summary>
    ''' Returns documents for all dependants of an employee in one list.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDependantsOfficialDocumentsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.DependantOfficialDocumentDetails)

    ''' <summary>
    ''' Same as the employee document operations plus the Integer DependantNumber, which picks the
    ''' dependant.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, Commit As Boolean)

    ''' <summary>
    ''' Keeps the same String and Integer split between OriginalDocumentTypeCode here and
    ''' DocumentTypeCode in the delete below.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, OriginalDocumentTypeCode As String, Commit As Boolean)

    ''' <summary>
    ''' An entity-based overload of this operation is exposed further down as
    ''' DeleteEmployeeDependantOfficialDocument2.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, DocumentTypeCode As Integer, Commit As Boolean)

    ''' <summary>
    ''' Get and Update share the JobDetails view type.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeJobDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.JobDetails

    ''' <summary>
    ''' Takes only the view, so the employee key must be inside it.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeJobDetails(JobDetailsView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.JobDetails)

    ''' <summary>
    ''' Property-wide entitlement query. The per-employee view variant follows.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationEntitlementsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeVacationEntitlement)

    ''' <summary>
    ''' The GradeCode input lets a caller see entitlements as they would stand under a grade
    ''' different from the current one.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsEntitlmentViewForStatusChange(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, GradeCode As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.VacationEntitlement)

    ''' <summary>
    ''' In-process overload resolution picks this form or the 2 form by the arguments that follow
    ''' EndDate. Here Commit is followed by two required login Strings, so this form needs all ten
    ''' arguments.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Adds ApplyValidation before Commit and makes both login parameters Optional (default
    ''' Nothing). A nine-argument call such as (c, p, e, a, 100D, d, Nothing, True, False) can only
    ''' bind here, giving ApplyValidation True, Commit False and no login employee. WCF has no
    ''' notion of default values, so a remote client passes both login parameters explicitly.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeAllowance2")>
    Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing)

    ''' <summary>
    ''' The order differs from the insert: StartDate and EndDate come before AllowanceAmount here,
    ''' and after it in InsertEmployeeAllowance. OriginalAllowanceCode lets the allowance code
    ''' itself be changed.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' The Update counterpart of the optional-login form. A ten-argument call ending in two
    ''' Booleans after OriginalAllowanceCode binds here, because the first form needs eleven
    ''' arguments.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeAllowance2")>
    Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing)

    ''' <summary>
    ''' Seven required arguments, with Commit followed by the two login Strings.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' A six-argument call (c, p, e, a, True, False) binds here with ApplyValidation True and
    ''' Commit False, because the form above needs seven arguments.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeeAllowance2")>
    Sub DeleteEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing)

#End Region

    ''' <summary>
    ''' IsRead is a nullable Boolean, so True, False and Nothing are three distinct inputs a caller
    ''' can send.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of Views.HR.Notification.Employee)

    ''' <summary>
    ''' Same inputs as the employee notifications above, returning the General notification view
    ''' instead.
    ''' </summary>
    <OperationContract()>
    Function GetGeneralNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of Views.HR.Notification.General)

    ''' <summary>
    ''' Takes the views themselves, so each item identifies its own notification. An empty list
    ''' names nothing to dismiss.
    ''' </summary>
    <OperationContract()>
    Sub DismissEmployeeNotifications(EmployeeNotifications As List(Of Views.HR.Notification.Employee))

    <OperationContract()>
    Sub DismissGeneralNotifications(GeneralNotifications As List(Of Views.HR.Notification.General))

    ''' <summary>
    ''' Takes only cluster and property and returns nothing. The refresh covers a whole property,
    ''' not one employee.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeNotificationsState(ClusterCode As String, PropertyCode As String)

    ''' <summary>
    ''' Property-wide, with no result. Failures can only surface as exceptions.
    ''' </summary>
    <OperationContract()>
    Sub ProcessEvents(ClusterCode As String, PropertyCode As String)

    ''' <summary>
    ''' Property-wide ticket query. The per-employee and per-age-group forms follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeTicket)

    <OperationContract()>
    Function GetEmployeeTickets(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeTicket)

    ''' <summary>
    ''' Narrows the per-employee ticket query by AgeGroupCode.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketsByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String) As IQueryable(Of Entities.EmployeeTicket)

    ''' <summary>
    ''' The single-ticket lookup key is employee, AdjustmentFlag String, AgeGroupCode and
    ''' TicketDate. Insert and Update take Adjustment as a Boolean, so callers must convert between
    ''' the two forms when moving from one call to the other.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicket(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AdjustmentFlag As String, AgeGroupCode As String, TicketDate As Date) As Entities.EmployeeTicket

    ''' <summary>
    ''' Returns Basic views, the list the ticket screens draw their employees from.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForTickets(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns plain Integer years that a caller can pass back as TicketYear to the view operations
    ''' below.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketYears(ClusterCode As String, PropertyCode As String) As List(Of Integer)

    ''' <summary>
    ''' TicketYear is nullable, so a caller may send Nothing instead of a year.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TicketYear As Integer?) As List(Of Views.HR.Transactions.Ticket)

    <OperationContract()>
    Function GetEmployeeTicketsViewByAgeGroupCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketYear As Integer?) As List(Of Views.HR.Transactions.Ticket)

    ''' <summary>
    ''' Returns a nullable Decimal, so Nothing is a possible answer and callers must check HasValue
    ''' before using the cost. TicketCount is a Decimal, so fractional counts such as 0.5 are
    ''' representable.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketCost(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketCount As Decimal) As Decimal?

    ''' <summary>
    ''' Adjustment and Credit are adjacent Booleans, and TicketCount and TicketCost are adjacent
    ''' Decimals. Positional swaps within either pair compile, so named arguments avoid silent
    ''' mix-ups.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeTicket(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketDate As Date, Adjustment As Boolean, Credit As Boolean, TicketCount As Decimal, TicketCost As Decimal, Description As String, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Carries OriginalTicketDate and OriginalAdjustmentFlag, so an update can move a ticket to a
    ''' new date or change its adjustment state. The original flag is a String while the new one is
    ''' the Boolean Adjustment.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeTicket(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketDate As Date, Adjustment As Boolean, Credit As Boolean, TicketCount As Decimal, TicketCost As Decimal, Description As String, OriginalTicketDate As Date, OriginalAdjustmentFlag As String, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Unlike Insert and Update, delete takes no Commit parameter.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeTicket(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketDate As Date, AdjustmentFlag As String, UserID As Integer)

    ''' <summary>
    ''' The entity form takes a nullable UserID, so Nothing can be sent where the other form
    ''' requires an Integer. It is exposed as InsertEmployeeTicket2.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeTicket2")>
    Sub InsertEmployeeTicket(EmployeeTicket As Entities.EmployeeTicket, UserID As Integer?, ApplyValidation As Boolean, Commit As Boolean)

    <OperationContract()>
    Function GetEmployeeTicketBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String) As Decimal

    ''' <summary>
    ''' Differs from GetEmployeeTicketBalance by a calculation date, so a balance can be asked for
    ''' as of a future or past date.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketExpectedBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, BalanceCalculationDate As DateTime) As Decimal

    ''' <summary>
    ''' Takes the Employee entity instead of key strings, so a caller that has already loaded the
    ''' employee avoids another lookup.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketAccrualByDate(Employee As Entities.Employee, AgeGroupCode As String, AccrualDate As Date) As Decimal

    ''' <summary>
    ''' Terminations and rehires both come back as CareerTermination entities.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTerminationsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.CareerTermination)

    <OperationContract()>
    Function GetEmployeeTerminations(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As IQueryable(Of Entities.CareerTermination)

    ''' <summary>
    ''' Same CareerTermination type as GetEmployeeTerminations above, over the same key inputs.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRehires(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As IQueryable(Of Entities.CareerTermination)

    ''' <summary>
    ''' The Boolean answers only whether such a transaction exists, not which one.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasUnPostedRehireTransaction(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' Both checks are Subs with no outputs, so a rejected date surfaces only as an exception.
    ''' </summary>
    <OperationContract()>
    Sub ValidateEmployeeTerminationDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TerminationDate As Date)

    <OperationContract()>
    Sub CheckTransactionsAfterTerminationDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TerminationDate As Date)

    ''' <summary>
    ''' Three Dates come first (termination, inform, calculation), then four adjacent Booleans:
    ''' InternalRelocation, ExternalRelocation, Voluntary and EligibelForRehiring. Positional swaps
    ''' inside either run compile, so named arguments keep them straight.
    ''' </summary>
    <OperationContract()>
    Sub TerminateEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TerminationDate As Date, InformDate As Date, TerminationCalculationDate As Date, TerminationReasonCode As String, TerminationNotes As String, InternalRelocation As Boolean, ExternalRelocation As Boolean, Voluntary As Boolean, EligibelForRehiring As Boolean, UserID As Integer)

    ''' <summary>
    ''' Needs only the employee key and UserID; none of the termination details are passed back in.
    ''' </summary>
    <OperationContract()>
    Sub UnTerminateEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, UserID As Integer)

    ''' <summary>
    ''' Returns custody views, the same type as GetEmployeeCustodyView, for the termination screen.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCustodyForTermination(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.Custody)

    ''' <summary>
    ''' Both termination pick-lists return the short AnonymousTypes view, not Basic or Summarized
    ''' views.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForTermination(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of AnonymousTypes.EmployeeShortView)

    <OperationContract()>
    Function GetEmployeesForUnTermination(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of AnonymousTypes.EmployeeShortView)

    ''' <summary>
    ''' Takes an Employee and a PayrollMonth entity, the same pair
    ''' GetFutureTerminationEmployeeExtraDays uses below.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasFutureTerminationCalculation(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth) As Boolean

    ''' <summary>
    ''' MonthDaysModeCode is a String that selects how month days are counted. The result is a whole
    ''' Integer number of days.
    ''' </summary>
    <OperationContract()>
    Function GetFutureTerminationEmployeeExtraDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, MonthDaysModeCode As String) As Integer

    ''' <summary>
    ''' Property-wide vacation query. The per-employee and single-record forms follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeVacation)

    <OperationContract()>
    Function GetEmployeeVacations(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeVacation)

    ''' <summary>
    ''' A single vacation is addressed by employee, VacationTypeCode, AdjustmentFlag String and
    ''' StartDate. The same flag appears as a Boolean Adjustment in Insert and Update.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, AdjustmentFlag As String, StartDate As DateTime) As Entities.EmployeeVacation

    <OperationContract()>
    Function GetEmployeesForVacations(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Integer years meant to be passed back as VacationYear in the view operations below.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationYears(ClusterCode As String, PropertyCode As String) As List(Of Integer)

    ''' <summary>
    ''' VacationYear is nullable, so Nothing is a valid input.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationYear As Integer?) As List(Of Views.HR.Transactions.Vacation)

    <OperationContract()>
    Function GetEmployeeVacationsViewByVacationTypeCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationYear As Integer?) As List(Of Views.HR.Transactions.Vacation)

    ''' <summary>
    ''' Carries no OperationContract, so WCF leaves it out of the service and a remote proxy cannot
    ''' call it. Because it is not an operation, it needs no Name even though the list-based
    ''' GetEmployeeVacationDays below shares its method name.
    ''' </summary>
    Function GetEmployeeVacationDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationStartDate As Date, VacationEndDate As Date, Credit As Boolean) As Decimal

    ''' <summary>
    ''' Same key and date span as the vacation day count, without the Credit flag.
    ''' </summary>
    <OperationContract()>
    Function GetActualVacationDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime) As Decimal

    ''' <summary>
    ''' Returns a list of vacation views built from one date span, so a single request can come back
    ''' as several rows.
    ''' </summary>
    <OperationContract()>
    Function GetSplittedEmployeeVacationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, Adjustment As Boolean, Credit As Boolean) As List(Of Views.HR.Transactions.Vacation)

    ''' <summary>
    ''' The prepayment variant of the split above, with an extra Description.
    ''' </summary>
    <OperationContract()>
    Function GetSplittedEmployeePrepaymentVacationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, Adjustment As Boolean, Credit As Boolean, Description As String) As List(Of Views.HR.Transactions.Vacation)

    ''' <summary>
    ''' The AdjustmentFlag parameter is spelled Adjustmentflag here and is a String, as in the other
    ''' vacation lookups.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsWithinPeriodByAdjustmentFlag(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date, Adjustmentflag As String) As IQueryable(Of Entities.EmployeeVacation)

    ''' <summary>
    ''' Needs only the employee key; the type filter is fixed by the operation itself.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRegularVacations(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeVacation)

    ''' <summary>
    ''' Order: Adjustment, VacationDays, Credit. UpdateEmployeeVacation orders these as Adjustment,
    ''' Credit, VacationDays, so the same positional argument list does not fit both calls.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, Adjustment As Boolean, VacationDays As Decimal, Credit As Boolean, Description As String, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Carries OriginalAdjustmentFlag, OriginalStartDate and OriginalEndDate, so the flag and both
    ''' dates can change in one update.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, Adjustment As Boolean, Credit As Boolean, VacationDays As Decimal, Description As String, OriginalAdjustmentFlag As String, OriginalStartDate As Date, OriginalEndDate As Date, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Addressed by type, StartDate and the String AdjustmentFlag, and takes no Commit parameter.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As Date, AdjustmentFlag As String, UserID As Integer)

    ''' <summary>
    ''' The entity form, exposed as DeleteEmployeeVacation2, adds a nullable UserID and an
    ''' ApplyValidation switch.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeeVacation2")>
    Sub DeleteEmployeeVacation(EmployeeVacation As Entities.EmployeeVacation, UserID As Integer?, ApplyValidation As Boolean, Commit As Boolean)

    ''' <summary>
    ''' No OperationContract, so this overload is callable only in-process through the interface. It
    ''' is the only form that takes an Employee entity alongside the vacation and a
    ''' PrepaymentVacation flag.
    ''' </summary>
    Sub InsertEmployeeVacation(Employee As Entities.Employee, EmployeeVacation As Entities.EmployeeVacation, UserID As Integer?, PrepaymentVacation As Boolean, ApplyValidation As Boolean, Commit As Boolean)

    ''' <summary>
    ''' Prepayment vacations carry a PrepaymentID in addition to the vacation key.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, VacationDays As Decimal, Description As String, PrepaymentID As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' No Original fields, so the update cannot move the vacation to a different StartDate.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, VacationDays As Decimal, Description As String, PrepaymentID As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Addressed by type and StartDate, without PrepaymentID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Results come back through the two ByRef DateTime parameters, not a return value. Over WCF
    ''' both are overwritten from the reply.
    ''' </summary>
    <OperationContract()>
    Sub GetEmployeeMonthVacationPeriod(Employee As Entities.Employee, PayMonth As Entities.PayrollMonth, ByRef VacationPeriodStartDate As DateTime, ByRef VacationPeriodEndDate As DateTime)

    ''' <summary>
    ''' The mode enum, the MonthDaysModeCode String and the on-off-days Boolean all shape the
    ''' returned Decimal day count for the given month.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationDaysCountForPayrollCalculation(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, PayrollCalculationVacationMode As PayrollCalculationVacationModes, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Decimal


    ''' <summary>
    ''' A date-window query over the same employee key, with no type or flag filter.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsWithinPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date) As IQueryable(Of Entities.EmployeeVacation)

    ''' <summary>
    ''' Property-wide balance entities. GetEmployeeVacationCurrentBalance below returns a single
    ''' Decimal for one type.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesVacationsCurrentBalances(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeVacationBalance)

    <OperationContract()>
    Function GetEmployeeVacationCurrentBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As Decimal

    ''' <summary>
    ''' Takes a start date, so the expected balance is computed as of that date.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCalculatedExpectedVacationBalance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationStartDate As DateTime) As Decimal

    ''' <summary>
    ''' Recalculates one vacation type. The plural form below takes no VacationTypeCode.
    ''' </summary>
    <OperationContract()>
    Sub CalculateEmployeeVacationCurrentBalance(Employee As Entities.Employee, CurrentPayrollMonth As Entities.PayrollMonth, VacationTypeCode As String, Commit As Boolean)

    <OperationContract()>
    Sub CalculateEmployeeVacationCurrentBalances(Employee As Entities.Employee, CurrentPayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' "Calculated" takes a PayrollMonth entity while "Actual" below takes a PayMonth String. The
    ''' argument order also differs: VacationTypeCode comes before the month here and after it
    ''' there.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, PayrollMonth As Entities.PayrollMonth) As Decimal

    ''' <summary>
    ''' PayMonth is a String and is passed before VacationTypeCode, the reverse of the calculated
    ''' form above.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeActualMonthlyAutoCreditByPayrollMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String, VacationTypeCode As String) As Decimal

    ''' <summary>
    ''' Works at employee-and-month level, with no VacationTypeCode input.
    ''' </summary>
    <OperationContract()>
    Sub CalculateEmployeeMonthlyAutoCreditByPayMonth(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    <OperationContract()>
    Function GetEmployeesVacationEntitlement(ClusterCode As String, PropertyCode As String, VacationTypeCode As String) As IQueryable(Of Entities.EmployeeVacationEntitlement)

    ''' <summary>
    ''' Returns a single entitlement entity. GetEmployeeVacationEntitlements further down returns an
    ''' untyped query.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As Entities.EmployeeVacationEntitlement

    <OperationContract()>
    Sub CalculateEmployeeVacationEntitlements(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Records the acting login employee. The login-free form is exposed as
    ''' UpdateEmployeeVacationEntitlement2.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeVacationEntitlement(EmployeeVacationEntitlement As Entities.EmployeeVacationEntitlement, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean)

    ''' <summary>
    ''' This list-based overload is an operation and keeps the default name GetEmployeeVacationDays.
    ''' It does not clash, because the other GetEmployeeVacationDays above has no OperationContract.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationDays(EmployeeVacations As List(Of Entities.EmployeeVacation), VacationPeriodStartDate As DateTime, VacationPeriodEndDate As DateTime, MonthDaysModeCode As String, AccruedVacationsOnOffDaysPaid As Boolean) As Decimal

    ''' <summary>
    ''' Returns recognition views per employee, while GetEmployeeRecognition below looks a record up
    ''' by id.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRecognitionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Recognition)

    ''' <summary>
    ''' Addressed by ClusterCode and RecognitionID only, with no property or employee number.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRecognition(ClusterCode As String, RecognitionID As Integer) As Entities.EmployeeRecognition

    ''' <summary>
    ''' Insert identifies the employee by the three-part key. The requester is recorded by their own
    ''' property code and number, which may differ from the employee's.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeRecognition(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, RecognitionDate As DateTime, RecognitionReasonCode As String,
                                  RecognitionDocument() As Byte, RecognitionDocumentType As String, RecognitionDescription As String, RequestedByPropertyCode As String, RequestedByNumber As String)

    ''' <summary>
    ''' Update and Delete address the record by ClusterCode and RecognitionID only. Changing the
    ''' employee a recognition belongs to is therefore not possible through this call.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeRecognition(ClusterCode As String, RecognitionID As Integer, RecognitionDate As DateTime, RecognitionReasonCode As String,
                                  RecognitionDocument() As Byte, RecognitionDocumentType As String, RecognitionDescription As String, RequestedByPropertyCode As String, RequestedByNumber As String)

    <OperationContract()>
    Sub DeleteEmployeeRecognition(ClusterCode As String, RecognitionID As Integer)

    ''' <summary>
    ''' Warnings follow the same shape as recognitions: a per-employee view list, then id-based
    ''' lookup, update and delete.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeWarningsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Warning)

    <OperationContract()>
    Function GetEmployeeWarning(ClusterCode As String, WarningID As Integer) As Entities.EmployeeWarning

    ''' <summary>
    ''' Adds WarningTypeCode next to WarningReasonCode. Both are Strings, so a positional swap
    ''' compiles.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeWarning(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, WarningDate As DateTime, WarningTypeCode As String, WarningReasonCode As String,
                              WarningDocument() As Byte, WarningDocumentType As String, WarningDescription As String, RequestedByPropertyCode As String, RequestedByNumber As String)

    ''' <summary>
    ''' Addressed by ClusterCode and WarningID alone, like UpdateEmployeeRecognition.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeWarning(ClusterCode As String, WarningID As Integer, WarningDate As DateTime, WarningTypeCode As String, WarningReasonCode As String,
                              WarningDocument() As Byte, WarningDocumentType As String, WarningDescription As String, RequestedByPropertyCode As String, RequestedByNumber As String)

    <OperationContract()>
    Sub DeleteEmployeeWarning(ClusterCode As String, WarningID As Integer)

    ''' <summary>
    ''' TicketDate is a nullable DateTime, so a vacation request can be posted without a ticket
    ''' date.
    ''' </summary>
    <OperationContract()>
    Sub PostVacationRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, VacationRequest As VacationRequest, TicketDate As DateTime?, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Warning and recognition postings take no UserID, unlike the vacation, termination and salary
    ''' transfer postings.
    ''' </summary>
    <OperationContract()>
    Sub PostWarningRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, WarningRequest As WarningRequest, Commit As Boolean)

    <OperationContract()>
    Sub PostRecognitionRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, RecognitionRequest As RecognitionRequest, Commit As Boolean)

    ''' <summary>
    ''' Takes the termination calculation date separately from the request object.
    ''' </summary>
    <OperationContract()>
    Sub PostTerminationRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, TerminationRequest As WFRequests.TerminationRequest, TerminationCalculationDate As DateTime, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes no EmployeeNumber. A VacationTypeCode is passed next to the request.
    ''' </summary>
    <OperationContract()>
    Sub PostPublicHolidayWorkRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, PublicHolidayWorkRequest As PublicHolidaysRequest, VacationTypeCode As String, UserID As Integer, Commit As Boolean)

    <OperationContract()>
    Sub PostSalaryTransferRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, SalaryTransferRequest As SalaryTransferRequest, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' The request type is named StatesChangeRequest, not StatusChangeRequest.
    ''' </summary>
    <OperationContract()>
    Sub PostStatusChangeRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, StatusChangeRequest As StatesChangeRequest, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' EmployeeNumber comes before RequestID here, the reverse of the other Post operations.
    ''' </summary>
    <OperationContract()>
    Sub PostChangePersonalInformationRequest(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, RequestID As Integer, ChangePersonalInformationsRequest As ChangePersonalInformationsRequest, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes a workflow request id and the login employee rather than a typed request object.
    ''' </summary>
    <OperationContract()>
    Sub PostWFRequest(ClusterCode As String, PropertyCode As String, WFRequestID As Integer, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean)

    ''' <summary>
    ''' Takes no Commit parameter, unlike PostWFRequest above.
    ''' </summary>
    <OperationContract()>
    Sub PostNewHireRequest(ClusterCode As String, PropertyCode As String, WFRequestID As Integer, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Property-wide movement entities. The per-employee queries and views follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovementsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeMovement)

    <OperationContract()>
    Function GetEmployeeMovements(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeMovement)

    ''' <summary>
    ''' The entity type is named EmployeeMovementIncreas.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovementIncreases(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeMovementIncreas)

    <OperationContract()>
    Function GetEmployeeMovementsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Movement)

    ''' <summary>
    ''' Filters the movement views by an Integer MovementTypeID.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovementsViewByMovementTypeID(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, MovementTypeID As Integer) As List(Of Views.HR.Transactions.Movement)

    ''' <summary>
    ''' Addressed by ClusterCode and MovementID only.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovement(ClusterCode As String, MovementID As Integer) As Entities.EmployeeMovement

    ''' <summary>
    ''' The GetLast family returns each employee attribute as a separate call, so a caller needing
    ''' several attributes makes several round trips.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeAdminUnit(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.AdminUnit

    <OperationContract()>
    Function GetLastEmployeeOccupation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Occupation

    <OperationContract()>
    Function GetLastEmployeeGrade(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Grade

    ''' <summary>
    ''' Returns a non-nullable Decimal, so there is no Nothing to signal a missing salary.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeSalary(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Decimal

    ''' <summary>
    ''' Also a non-nullable Decimal for one AllowanceCode.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeAllowanceAmount(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String) As Decimal

    <OperationContract()>
    Function GetLastEmployeeContractMaritalState(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.MaritalState

    <OperationContract()>
    Function GetLastEmployeeTicketDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Views.HR.EmployeeProfile.TicketDetails

    ''' <summary>
    ''' Returns a nullable Integer, so a dependant can come back with no months value.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeDependantMonthsPerTicketEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As Integer?

    <OperationContract()>
    Function GetLastEmployeeEligibilityForBonus(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean

    <OperationContract()>
    Function GetLastEmployeeServiceChargeDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Payroll.EmployeeProfile.ServiceChargeDetails

    ''' <summary>
    ''' InsertEmployeeMovement, UpdateEmployeeMovement and DeleteEmployeeMovement each have a
    ''' Commit-taking overload further down named with a 2 suffix. These first forms keep the
    ''' default names.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer)

    <OperationContract()>
    Sub UpdateEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer)

    ''' <summary>
    ''' Addressed by ClusterCode and MovementID only.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer)

    ''' <summary>
    ''' Employee is explicitly ByVal. Over WCF the service works on a copy, and no change to it
    ''' returns to the caller. The nullable new values let a caller send Nothing for a field it has
    ''' no new value for.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeGradeDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewGradeCode As String, OldGradeCode As String, NewServiceChargePoints As Decimal?, NewEligibleForOvertime As Boolean?, NewOvertimeCompensationMethodID As Integer?, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Same pattern as the grade update: an Employee entity, a start date, one new value, the
    ''' payroll month and Commit.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeOccupationDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewOccupationCode As String, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    <OperationContract()>
    Sub UpdateEmployeeUnitDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewUnitID As Integer, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' The allowance movement is ByRef, so the service can hand back a changed or replaced object.
    ''' Over WCF the caller's variable is replaced by the copy in the reply.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeAllowancesDetails(ByRef EmployeeMovementAllowance As Entities.EmployeeMovementAllowance, EmployeeNumber As String, StartDate As Date, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    <OperationContract()>
    Sub UpdateEmployeeBonusEligibilitiesDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewEligibleForBonus As Boolean, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    <OperationContract()>
    Sub UpdateEmployeeMaritalStateDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewMaritalStateCode As String, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' NewMonthsPerTicketEntitlement is nullable, while NewTicketEntitlement is a plain Boolean.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeTicketDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewTicketEntitlement As Boolean, NewMonthsPerTicketEntitlement As Integer?, NewTicketSectorCode As String, NewTicketClassCode As String, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Takes a dependant ticket entitlement entity instead of an Employee.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependantTicketDetails(ByVal EmployeeMovementDependantTicketEntitlements As Entities.EmployeeMovementDependantTicketEntitlement, StartDate As Date, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' NewServiceChargePoints is a plain Decimal here, unlike the nullable points in
    ''' UpdateEmployeeGradeDetails. NewServiceChargeAmount is nullable.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeServiceChargeDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewServiceChargePoints As Decimal, NewServiceChargeAmount As Decimal?, NewFixedServiceChargeAmount As Boolean, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)


    ''' <summary>
    ''' NewOvertimeCompensationMethodID is nullable, so a method can be left unset.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeOvertimeEligibiltyDetails(ByVal Employee As Entities.Employee, StartDate As Date, NewOvertimeEligibity As Boolean, NewOvertimeCompensationMethodID As Integer?, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)


    ''' <summary>
    ''' EmployeePropertyCode and LoginEmployeeNumber identify the login employee, and the trailing
    ''' EmployeeNumber is the employee being viewed.
    ''' </summary>
    <OperationContract()>
    Function GetUsedMovementTypesByLoginEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeePropertyCode As String,
                                                       LoginEmployeeNumber As String, EmployeeNumber As String) As IQueryable(Of Entities.MovementType)

    ''' <summary>
    ''' The Name values InsertEmployeeMovement2, UpdateEmployeeMovement2 and DeleteEmployeeMovement2
    ''' keep these Commit overloads distinct on the wire. In-process, the extra Boolean argument
    ''' selects them.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeMovement2")>
    Sub InsertEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer, Commit As Boolean)

    <OperationContract(Name:="UpdateEmployeeMovement2")>
    Sub UpdateEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer, Commit As Boolean)

    <OperationContract(Name:="DeleteEmployeeMovement2")>
    Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Returns suspension entities. The view form follows.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeSuspensions(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeSuspension)

    <OperationContract()>
    Function GetEmployeeSuspensionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Suspension)

    ''' <summary>
    ''' EndDate is nullable, so a suspension can be open-ended at insert time.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date?, UserID As Integer)

    ''' <summary>
    ''' Identified by SuspensionID, with the employee key also passed.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SuspensionID As Integer, StartDate As Date, EndDate As Date?, UserID As Integer)

    ''' <summary>
    ''' Takes no EmployeeNumber; property code and SuspensionID address the record.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeSuspension(ClusterCode As String, PropertyCode As String, SuspensionID As Integer, UserID As Integer)

    <OperationContract()>
    Function GetEmployeePrepaymentsViewForReturnFromVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Prepayment)

    ''' <summary>
    ''' Prepayments are addressed by property code and an Integer PrepaymentID.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePrepayment(ClusterCode As String, PropertyCode As String, PrepaymentID As Integer) As Entities.EmployeePrepayment

    ''' <summary>
    ''' Updates only the actual return date of one prepayment.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePrepaymentActualReturnDate(ClusterCode As String, PropertyCode As String, PrepaymentID As Integer, ActualReturnDate As Date, UserID As Integer)

    ''' <summary>
    ''' UserID is a String here, like GetEmployeesBasicView, whereas the overtime sheet operations
    ''' below take an Integer UserID.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesBasicViewForOvertimeSheet(ClusterCode As String, PropertyCode As String, OvertimeDate As DateTime, UserID As String) As List(Of Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Both overtime sheet lookups take the same six inputs and return lists of the Overtime sheet
    ''' view.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesOvertimeDocumentSheetView(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime)

    <OperationContract()>
    Function GetOvertimeSheetViewByDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime)

    <OperationContract()>
    Function GetOvertimeSheetViewByEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime)

    ''' <summary>
    ''' Adds EmployeeNumber to narrow the document to one employee's sheet row.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeDocumentSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime

    <OperationContract()>
    Function GetOvertimeDocuments(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime) As List(Of String)

    ''' <summary>
    ''' Same inputs as GetOvertimeDocuments plus DocumentNumber, returning only whether that
    ''' document exists.
    ''' </summary>
    <OperationContract()>
    Function OvertimeDocumentExists(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String) As Boolean

    ''' <summary>
    ''' Takes an OvertimeRate in and returns a pay rate, both Decimal. The result depends on the
    ''' employee and the date as well as the rate.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimePayRate(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, EmployeeNumber As String, OvertimeRate As Decimal) As Decimal

    ''' <summary>
    ''' Takes a MonthlyPayroll entity beside the key strings, so the caller supplies the payroll
    ''' record to compute from.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeOvertimeSalary(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String, EmployeeMonthlyPayroll As Entities.MonthlyPayroll) As Decimal

    ''' <summary>
    ''' OvertimeRate and OvertimeHours are adjacent Decimals, so a positional swap compiles.
    ''' </summary>
    <OperationContract()>
    Sub InsertOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Same as InsertOvertime with a TKPostingID inserted before UserID.
    ''' </summary>
    <OperationContract()>
    Sub InsertTimeKeepingOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, TKPostingID As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Carries both OriginalEmployeeNumber and NewEmployeeNumber, so one update can move an
    ''' overtime line from one employee to another.
    ''' </summary>
    <OperationContract()>
    Sub UpdateOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, OriginalEmployeeNumber As String, NewEmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes no PayMonth, unlike the insert and update.
    ''' </summary>
    <OperationContract()>
    Sub DeleteOvertime(ClusterCode As String, PropertyCode As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, UserID As Integer, Commit As Boolean)


    ''' <summary>
    ''' Takes entities, not keys, plus Commit.
    ''' </summary>
    <OperationContract()>
    Sub CalculateOvertimesheet(Overtime As Entities.Overtime, EmployeeMonthlyPayroll As Entities.MonthlyPayroll, Commit As Boolean)

    ''' <summary>
    ''' Takes an Employee entity and one date and answers with a Boolean.
    ''' </summary>
    <OperationContract()>
    Function TransactionwithinEmployeeWorkInterval(Employee As Entities.Employee, TransactionDate As Date) As Boolean

    ''' <summary>
    ''' EmployeeList is a list of employee number Strings, so one call posts the sheet for several
    ''' employees. An empty list names none.
    ''' </summary>
    <OperationContract()>
    Sub PostAttendanceSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes no DocumentNumber, unlike PostAttendanceSheet.
    ''' </summary>
    <OperationContract()>
    Sub RetractAttendanceSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' One OvertimeDate inside the Start to End span, while the day-by-day form below takes the
    ''' span alone.
    ''' </summary>
    <OperationContract()>
    Sub PostOvertimeSheetInOneDate(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, OvertimeDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean)

    <OperationContract()>
    Sub PostOvertimeSheetDayByDay(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Same shape as RetractAttendanceSheet.
    ''' </summary>
    <OperationContract()>
    Sub PostLaborerExtraHoursSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' CreditSheet is keyed by Date, so it can hold at most one String entry per day. This form
    ''' carries a ModuleName, and in-process a ten-argument call binds here while a nine-argument
    ''' call binds to SaveCreditVacationSheet2.
    ''' </summary>
    <OperationContract()>
    Sub SaveCreditVacationSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeNumber As String, CreditSheet As Dictionary(Of Date, String), UserID As Integer, ModuleName As String, Commit As Boolean)

    ''' <summary>
    ''' Returns the number as a String.
    ''' </summary>
    <OperationContract()>
    Function GetNextPostingDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String) As String

    ''' <summary>
    ''' Takes only the old and new numbers, with no UserID or Commit.
    ''' </summary>
    <OperationContract()>
    Sub ChangeEmployeeNumber(ClusterCode As String, PropertyCode As String, OriginalEmployeeNumber As String, NewEmployeeNumber As String)

    ''' <summary>
    ''' Takes the employee key only, with no UserID or Commit.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String)

    ''' <summary>
    ''' ValidateCount and ValidateSalary are adjacent Booleans that choose what is checked. The two
    ''' currency codes are also adjacent Strings.
    ''' </summary>
    <OperationContract()>
    Sub ValidateBudget(ClusterCode As String, PropertyCode As String, BudgetYear As Integer, UnitID As Integer, OccupationCode As String, EmployeeNumber As String, CurrentBasicSalary As Decimal, EmployeeCurrencyCode As String, pmMasterCurrencyCode As String, CurrentPayMonth As Entities.PayrollMonth, ValidateCount As Boolean, ValidateSalary As Boolean)

    ''' <summary>
    ''' PeriodEndDate is nullable, so the period can be left open at its end. ExcludeSuspensions is
    ''' a plain Boolean.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTotalDaysByPayrollMonth(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?, ExcludeSuspensions As Boolean) As Decimal

#Region "BizFlow Methods"

#Region "Vacations"

    ''' <summary>
    ''' ByRef entity, exposed as InsertEmployeeVacation2. The service can hand back the stored
    ''' vacation, and over WCF the caller's variable is replaced by the reply copy.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeVacation2")>
    Sub InsertEmployeeVacation(ByRef EmployeeVacation As Entities.EmployeeVacation, Commit As Boolean)

    ''' <summary>
    ''' Exposed as DeleteEmployeeVacation3, the third delete name after the default and the 2 form.
    ''' The entity is ByRef, so it also comes back in the reply.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeeVacation3")>
    Sub DeleteEmployeeVacation(ByRef EmployeeVacation As Entities.EmployeeVacation, Commit As Boolean)

#End Region

#Region "Warnings"

    ''' <summary>
    ''' Returns IQueryable(Of Object), so callers receive untyped rows and must cast them or use
    ''' late binding to read fields.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeWarningsByEmployeeNumber(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object)

#End Region

#Region "Recognitions"

    ''' <summary>
    ''' Same untyped result as the warnings query above.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRecognitionsByEmployeeNumber(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object)

#End Region

#Region "Vacations Balances"

    ''' <summary>
    ''' Untyped rows, unlike GetEmployeesVacationsCurrentBalances, which returns typed balance
    ''' entities.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationCurrentBalances(ClusterCode As String, PropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object)

    ''' <summary>
    ''' AdjustmentFlag is a String that filters the rows. The date pair bounds the period.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsOnPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AdjustmentFlag As String, StartDate As Date, EndDate As Date) As IQueryable(Of Entities.EmployeeVacation)

#End Region

#Region "Vacations Entitlement"

    ''' <summary>
    ''' Untyped rows, while GetEmployeeVacationEntitlement returns a typed entity.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationEntitlements(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object)

#End Region

#Region "Employee"

    ''' <summary>
    ''' Takes the whole Employee entity.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasClosedMonthlyPayroll(pmEmployee As Entities.Employee) As Boolean

    ''' <summary>
    ''' pmEmployee is ByRef, so the caller's variable can be replaced by the saved entity. The
    ''' Optional defaults are VB call-site values: InsertEmployee(emp, "HR") runs with
    ''' pmValidateSalary True and pmCommit False. A WCF proxy does not carry these defaults.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployee(ByRef pmEmployee As Raldano.Daltedex.Entities.Employee, pmModuleName As String, Optional pmValidateSalary As Boolean = True, Optional pmCommit As Boolean = False)

    ''' <summary>
    ''' Same optional defaults as InsertEmployee, with the required DataSource enum placed before
    ''' them.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployee(ByRef pmEmployee As Raldano.Daltedex.Entities.Employee, pmModuleName As String, DataSource As EmployeeProfileDataSourceEnum, Optional pmValidateSalary As Boolean = True, Optional pmCommit As Boolean = False)

    ''' <summary>
    ''' Unlike SalaryIsUnderMinimumWage, this takes a CountryCode before the currency.
    ''' </summary>
    <OperationContract()>
    Function SalaryUnderWage(ClusterCode As String, PropertyCode As String, CountryCode As String, CurrencyCode As String, Salary As Decimal) As Boolean

    ''' <summary>
    ''' Returns a list of Dates between the two bounds.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeOffDaysOnPeriod(pmEmployee As Entities.Employee, pmStartDate As Date, pmEndDate As Date) As List(Of Date)

    ''' <summary>
    ''' Occupation filter with the IncludeArchived switch.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByOccupationCode(ClusterCode As String, pmPropertyCode As String, pmOccupationCode As String, pmIncludeArchived As Boolean) As IQueryable(Of Entities.Employee)

#End Region

#Region "PayrollMonth"

    ''' <summary>
    ''' Returns a query of payroll months. The two operations below return single entities.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of Entities.PayrollMonth)

    <OperationContract()>
    Function GetCurrentPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As Entities.PayrollMonth

    <OperationContract()>
    Function GetLastClosedPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As Entities.PayrollMonth

#End Region

#Region "vacation balance"

    ''' <summary>
    ''' Takes two more PayrollMonth entities beside the current one. It also has three adjacent
    ''' Booleans (AccruedVacationOnOffDaysPaid, ServiceYearsByCorporateStartDate,
    ''' AllowFutureTerminationCalculation) whose order only named arguments guard.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMonthlyAutoCreditByPayMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, PayMonth As Entities.PayrollMonth, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, ServiceYearsByCorporateStartDate As Boolean, AllowFutureTerminationCalculation As Boolean, PrevPayMonth As Entities.PayrollMonth, JanuaryPayMonth As Entities.PayrollMonth) As Decimal

#End Region

#Region "EmployeeBanks"

    ''' <summary>
    ''' Typed EmployeeBank entities. GetEmployeeBanksByEmployeeNumber below returns AnonymousTypes
    ''' rows for the same key.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeBanks(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Entities.EmployeeBank)

    <OperationContract()>
    Function GetEmployeeBanksByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.Extensions.AnonymousTypes.EmployeeBanks)

    <OperationContract()>
    Function GetBanks(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of Entities.Bank)

    ''' <summary>
    ''' Filters branches by bank code, while GetBankBranchs returns all branches for the property.
    ''' </summary>
    <OperationContract()>
    Function GetBankBranchesByBankCode(pmClusterCode As String, pmPropertyCode As String, pmBankCode As String) As IQueryable(Of Entities.BankBranch)

    <OperationContract()>
    Function GetBankBranchs(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.BankBranch)

#End Region

#Region "Education"

    ''' <summary>
    ''' Untyped rows, like the other pm-prefixed BizFlow queries.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeEductaions(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object)

#End Region

#Region "Custody"

    ''' <summary>
    ''' Returns typed custody entities for one employee.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCustodies(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Entities.EmployeeCustody)

    ''' <summary>
    ''' The entity-based custody overloads are exposed with a 2 suffix. Their ByRef parameter
    ''' returns the entity to the caller in the reply.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeCustody2")>
    Sub UpdateEmployeeCustody(ByRef pmEmployeeCustody As Entities.EmployeeCustody, Commit As Boolean)

    <OperationContract(Name:="InsertEmployeeCustody2")>
    Sub InsertEmployeeCustody(ByRef pmEmployeeCustody As Entities.EmployeeCustody, Commit As Boolean)

    <OperationContract(Name:="DeleteEmployeeCustody2")>
    Sub DeleteEmployeeCustody(ByRef pmEmployeeCustody As Entities.EmployeeCustody, Commit As Boolean)

#End Region

#Region "Ranked Deductions"

    ''' <summary>
    ''' Returns typed dependant entities, the type the calculation below takes as a list.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDependantsByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeDependant)

    ''' <summary>
    ''' Returns a nullable Decimal, so Nothing can come back. It takes five adjacent
    ''' Boolean-or-String flags and the dependant list, so named arguments help keep the flags in
    ''' order.
    ''' </summary>
    <OperationContract()>
    Function CalculateMedicalInsuranceSharingValue(pmClusterCode As String, pmPropertyCode As String,
                                                          pmEmployeeNumber As String, pmPayMonth As String, pmUpto As Date, pmMIMember As Boolean, pmMIClassCode As String, pmFamilyMI As Boolean, pmDICover As Boolean, pmOICover As Boolean, pmEmployeeShareMode As String,
                                                          EmployeeDependants As List(Of Entities.EmployeeDependant)) As Decimal?

#End Region

#Region "Get roles"
    ''' <summary>
    ''' Scoped by cluster alone.
    ''' </summary>
    <OperationContract()>
    Function GetRolesByClusterCode(ClusterCode As String) As IQueryable(Of Entities.Role)

#End Region

#Region "Dependant Count"
    ''' <summary>
    ''' Returns the next Integer dependant number for an employee, to pass to the dependant insert.
    ''' </summary>
    <OperationContract()>
    Function GetNewEmployeeDependantNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Integer

#End Region

#Region "Dependant Delete"
    ''' <summary>
    ''' Addressed by the employee key and DependantNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, UserID As Integer, Commit As Boolean)

#End Region

#Region "Dependant Insert"
    ''' <summary>
    ''' Takes the DependantMainDetails view, so the dependant key travels inside it.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeDependantMainDetails(EmployeeDependantMainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails, UserID As Integer, Commit As Boolean)

#End Region

#Region "Dependant Update"
    ''' <summary>
    ''' Parameters are marked ByVal explicitly. Over WCF the view is a one-way copy.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependantMainDetails(ByVal EmployeeDependantMainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails, ByVal UserID As Integer, ByVal Commit As Boolean)

#End Region

    ''' <summary>
    ''' Exposed as SaveCreditVacationSheet2. It is the form without ModuleName, so nine positional
    ''' arguments bind here.
    ''' </summary>
    <OperationContract(Name:="SaveCreditVacationSheet2")>
    Sub SaveCreditVacationSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeNumber As String, CreditSheet As Dictionary(Of Date, String), UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Exposed as UpdateEmployeeMedicalInsuranceDetails2; it takes only the view, without login
    ''' employee parameters.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeMedicalInsuranceDetails2")>
    Sub UpdateEmployeeMedicalInsuranceDetails(EmployeeMedicalInsuranceDetails As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails)

    ''' <summary>
    ''' Takes a dependant entity plus Commit, as an alternative to the view-based updates above.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependant(EmployeeDependant As Entities.EmployeeDependant, Commit As Boolean)

    ''' <summary>
    ''' Exposed as UpdateEmployeeVacationEntitlement2; it drops the login employee parameters of the
    ''' default form.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeVacationEntitlement2")>
    Sub UpdateEmployeeVacationEntitlement(EmployeeVacationEntitlement As Entities.EmployeeVacationEntitlement, Commit As Boolean)


#End Region

#Region "Implemented by the business class"

    ''' <summary>
    ''' Addressed by the employee key and DependantNumber.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDependantOfficialDocuments(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String, pmDependantNumber As Integer) As IQueryable(Of Entities.EmployeeDependantOfficialDocument)

    ''' <summary>
    ''' Entity-based delete exposed as DeleteEmployeeDependantOfficialDocument2. The ByRef entity
    ''' also comes back in the reply.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeeDependantOfficialDocument2")>
    Sub DeleteEmployeeDependantOfficialDocument(ByRef EmployeeDependantOfficialDocument As Entities.EmployeeDependantOfficialDocument, Commit As Boolean)

    ''' <summary>
    ''' Needs only cluster and property, and returns a list of event views.
    ''' </summary>
    <OperationContract()>
    Function GetPossibleAgeEvents(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Entities.Extensions.Views.HR.Event.Event)

#End Region

End Interface
