Imports System.ServiceModel
Imports Raldano.Bayan.Entities

''' <summary>
''' Human resources service contract of the Bayan line: employees, dependants, education and
''' previous jobs, allowances, movements, suspensions, vacations, tickets, overtime and the
''' posting of attendance and workflow requests. The HR business class implements these members;
''' the payroll classes reach the last group through GetHR(). Only members that carry
''' OperationContract are service operations.
''' </summary>
<ServiceContract()>
Public Interface IHR

    ''' <summary>
    ''' Returns one view object for the employee named by the cluster code, property code and
    ''' employee number, the three-part key that most members of this contract use.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails

    ''' <summary>
    ''' Answers yes or no for a salary amount in the currency the caller names, within one cluster
    ''' and property.
    ''' </summary>
    <OperationContract()>
    Function SalaryIsUnderMinimumWage(ClusterCode As String, PropertyCode As String, CurrencyCode As String, Salary As Decimal) As Boolean

    ''' <summary>
    ''' The view is passed ByVal and nothing is returned, so values the service sets on it do not
    ''' reach a WCF caller. A caller that needs them reads the record back, for example with
    ''' GetEmployeeMainDetailsView.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeMainDetails(MainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer)

    ''' <summary>
    ''' Has the same shape as the insert: the view goes one way, so the caller does not see changes
    ''' the service makes to it.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeMainDetails(MainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer)

    ''' <summary>
    ''' Has no return value and takes its view ByVal, so a caller learns the outcome only as normal
    ''' completion or as an exception passed back as a service error. ByVal here means the same as
    ''' the default used by the members around it.
    ''' </summary>
    <OperationContract()>
    Sub ValidateEmployeeMainDetails(ByVal MainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, ByVal UserID As Integer)

    ''' <summary>
    ''' Returns the medical-insurance view for the same three-part employee key.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMedicalInsuranceDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails

    ''' <summary>
    ''' Names the acting user by a login property code and a login employee number, not by the
    ''' Integer UserID that other updates take.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeMedicalInsuranceDetails(EmployeeMedicalInsuranceDetails As Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails, LoginPropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Returns IQueryable(Of EmployeeOfficialDocument), so callers filter and project on that
    ''' entity's members.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeOfficialDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeOfficialDocument)

    ''' <summary>
    ''' The entity is passed ByRef, so WCF sends it back in the reply. The caller's variable is
    ''' replaced with the object as the service left it, including any values the service set.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeOfficialDocument(ByRef pmEmployeeOfficialDocument As EmployeeOfficialDocument)

    ''' <summary>
    ''' Uses the same ByRef round trip as the insert: the caller gets back the document as it stood
    ''' after the update.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeOfficialDocument(ByRef pmEmployeeOfficialDocument As EmployeeOfficialDocument)

    ''' <summary>
    ''' Even on a delete, ByRef sends the object back in the reply, so the caller's variable is
    ''' replaced while the record is being removed.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeOfficialDocument(ByRef pmEmployeeOfficialDocument As EmployeeOfficialDocument)

    ''' <summary>
    ''' Dependant counterpart of InsertEmployeeOfficialDocument, with the same ByRef round trip of
    ''' the entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeDependantOfficialDocument(ByRef pmEmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument)

    ''' <summary>
    ''' Entity form of this update. A form that takes the keys and a view is published lower down as
    ''' UpdateEmployeeDependantOfficialDocument2.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependantOfficialDocument(ByRef pmEmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument)

    ''' <summary>
    ''' The view type is spelled PersonalInforamtion in the entities namespace and must be
    ''' referenced with that spelling.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePersonalInformationView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.PersonalInforamtion

    ''' <summary>
    ''' Takes only the view, with no user ID or login identity, unlike the main-details and
    ''' medical-insurance updates.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePersonalInformation(ByVal PersonalInformationView As Entities.Extensions.Views.HR.EmployeeProfile.PersonalInforamtion)

    ''' <summary>
    ''' Returns the EmployeeBank rows of one employee. GetEmployeeSalaryTransfersByPropertyCode
    ''' returns the same type across a whole property.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeBanks(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeBank)

    ''' <summary>
    ''' Filters by cluster alone; no property code is taken.
    ''' </summary>
    <OperationContract()>
    Function GetRolesByClusterCode(ClusterCode As String) As IQueryable(Of Role)

    ''' <summary>
    ''' IsRead is Boolean?, so a caller can pass True, False or Nothing. The third value exists only
    ''' because the parameter is nullable.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of Entities.Extensions.Views.HR.Notification.Employee)

    ''' <summary>
    ''' Same key and three-state IsRead as the employee notifications, but it returns the General
    ''' view type.
    ''' </summary>
    <OperationContract()>
    Function GetGeneralNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of Entities.Extensions.Views.HR.Notification.General)

    ''' <summary>
    ''' Takes the views themselves, not keys, and they are of the same type that
    ''' GetEmployeeNotificationsView returns.
    ''' </summary>
    <OperationContract()>
    Sub DismissEmployeeNotifications(EmployeeNotifications As List(Of Entities.Extensions.Views.HR.Notification.Employee))

    ''' <summary>
    ''' Counterpart for general notifications, taking the view type that GetGeneralNotificationsView
    ''' returns.
    ''' </summary>
    <OperationContract()>
    Sub DismissGeneralNotifications(GeneralNotifications As List(Of Entities.Extensions.Views.HR.Notification.General))

    ''' <summary>
    ''' Scoped to a cluster and property only; no employee number or user parameter narrows the
    ''' call.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeNotificationsState(ClusterCode As String, PropertyCode As String)

    ''' <summary>
    ''' Returns event views for one property. ProcessEvents takes the same two codes.
    ''' </summary>
    <OperationContract()>
    Function GetPossibleEvents(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Entities.Extensions.Views.HR.Event.Event)

    ''' <summary>
    ''' First of three DeleteEmployeeAllowance overloads, and the one that keeps the plain operation
    ''' name. Each overload needs its own Name because a WCF service description cannot hold two
    ''' operations with the same name.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal Commit As Boolean, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)

    ''' <summary>
    ''' Published as DeleteEmployeeAllowance2, adding ApplyValidation before Commit. The Optional
    ''' defaults of Nothing help only VB code bound to this interface, because the service
    ''' description carries no default values. A generated client proxy therefore shows the two
    ''' login parameters as ordinary ones.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeeAllowance2")>
    Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal ApplyValidation As Boolean, ByVal Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing)

    ''' <summary>
    ''' The pay month is a string code, and the StartDate and EndDate range and the document number
    ''' are passed with it. EmployeeList is a plain List(Of String) sent in full with the request.
    ''' </summary>
    <OperationContract()>
    Sub PostAttendanceSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal DocumentNumber As String, ByVal EmployeeList As List(Of String), ByVal UserID As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes the same month, range, employee list and user as PostAttendanceSheet, but no document
    ''' number.
    ''' </summary>
    <OperationContract()>
    Sub RetractAttendanceSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal EmployeeList As List(Of String), ByVal UserID As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Adds a single OvertimeDate to the StartDate and EndDate period. PostOvertimeSheetDayByDay
    ''' takes the same inputs without that date.
    ''' </summary>
    <OperationContract()>
    Sub PostOvertimeSheetInOneDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeList As List(Of String), ByVal UserID As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' CreditSheet is a Dictionary(Of Date, String), so it holds at most one string per date. While
    ''' the caller builds it, a second entry for the same date either replaces the first (indexer)
    ''' or throws (Add). This overload is the only one that also takes ModuleName.
    ''' </summary>
    <OperationContract()>
    Sub SaveCreditVacationSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeNumber As String, CreditSheet As Dictionary(Of Date, String), UserID As Integer, ModuleName As String, Commit As Boolean)

    ''' <summary>
    ''' The String result has the same type as the DocumentNumber parameter of PostAttendanceSheet
    ''' and of the overtime posting calls.
    ''' </summary>
    <OperationContract()>
    Function GetNextPostingDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String) As String

    ''' <summary>
    ''' Published as SaveCreditVacationSheet2. In VB, Date and DateTime are both System.DateTime, so
    ''' this overload differs from the first only by lacking ModuleName. The same start and end
    ''' values can go to either one.
    ''' </summary>
    <OperationContract(Name:="SaveCreditVacationSheet2")>
    Sub SaveCreditVacationSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal EmployeeNumber As String, ByVal CreditSheet As Dictionary(Of Date, String), ByVal UserID As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes the Employee entity itself, not its key, plus one date. The entity's field values
    ''' travel in the request and the answer is a Boolean.
    ''' </summary>
    <OperationContract()>
    Function TransactionwithinEmployeeWorkInterval(Employee As Employee, ByVal TransactionDate As Date) As Boolean

    ''' <summary>
    ''' Takes no employee number, so the query is scoped to a property. GetEmployeeMovements narrows
    ''' it by EmployeeNumber.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovementsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeMovement)

    <OperationContract()>
    Function GetEmployeeMovements(ByVal ClusterCode As String, ByVal PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeMovement)

    ''' <summary>
    ''' The element type is spelled EmployeeMovementIncreas in the entities namespace and is used
    ''' with that spelling.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovementIncreases(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeMovementIncreas)

    ''' <summary>
    ''' View form of GetEmployeeMovements: it returns a List of Movement views instead of a query of
    ''' entities.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovementsView(ByVal ClusterCode As String, ByVal PropertyCode As String, EmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.Transactions.Movement)

    ''' <summary>
    ''' Finds the movement by ClusterCode and MovementID alone, with no property code or employee
    ''' number. DeleteEmployeeMovement uses the same pair.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovement(ByVal ClusterCode As String, ByVal MovementID As Integer) As EmployeeMovement

    ''' <summary>
    ''' Same list as GetEmployeeMovementsView, with an extra Integer MovementTypeID parameter.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMovementsViewByMovementTypeID(ByVal ClusterCode As String, ByVal PropertyCode As String, EmployeeNumber As String, ByVal MovementTypeID As Integer) As List(Of Entities.Extensions.Views.HR.Transactions.Movement)

    ''' <summary>
    ''' Starts a group of GetLastEmployee lookups that share the key, written here with a lower-case
    ''' Propertycode; this one returns an AdminUnit entity.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeAdminUnit(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As AdminUnit

    ''' <summary>
    ''' Returns an Occupation entity for the same key.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeOccupation(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Occupation

    ''' <summary>
    ''' Returns a Grade entity for the same key.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeGrade(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Grade

    ''' <summary>
    ''' Returns a non-nullable Decimal, so the signature has no Nothing to mark an absent salary.
    ''' Every successful call yields a number.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeSalary(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Decimal

    ''' <summary>
    ''' Returns a MaritalState entity for the same key.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeContractMaritalState(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As MaritalState

    ''' <summary>
    ''' Sends the degree fields one by one. The document is a byte array with a separate type
    ''' string, and DegreeYear is an Integer.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeDegree(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DegreeYear As Integer, ByVal CountryCode As String, ByVal DegreeCode As String, ByVal Specialty As String, ByVal Institute As String, ByVal DegreeDocument As Byte(), ByVal DegreeDocumentType As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' DeleteEmployeeDegree finds a degree by the employee key plus DegreeYear. OriginalDegreeYear
    ''' names the record as it was, so an update can move a degree from one year to another.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDegree(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DegreeYear As Integer, ByVal CountryCode As String, ByVal DegreeCode As String, ByVal Specialty As String, ByVal Institute As String, ByVal DegreeDocument As Byte(), ByVal DegreeDocumentType As String, ByVal OriginalDegreeYear As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Finds the degree by the employee key and DegreeYear only, so this call can reach at most one
    ''' degree per year.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeDegree(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DegreeYear As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns IQueryable(Of Object), so callers must cast or use late binding to read the items.
    ''' The operation name is spelled Eductaions.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeEductaions(ByVal pmClusterCode As String, ByVal pmPropertyCode As String, ByVal pmEmployeeNumber As String) As IQueryable(Of Object)

    ''' <summary>
    ''' Published as UpdateEmployeeDegree2. The EmployeeDegree entity is passed ByRef, so the caller
    ''' receives it back as the service left it.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeDegree2")>
    Sub UpdateEmployeeDegree(ByRef EmployeeDegree As EmployeeDegree, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns a plain Boolean for the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeEligibilityForBonus(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' Returns a TicketDetails view for the employee.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeTicketDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.TicketDetails

    ''' <summary>
    ''' Returns Integer?, so Nothing is a possible answer and differs from zero; callers check
    ''' HasValue before using the count. DependantNumber is an Integer, the type that
    ''' GetNewEmployeeDependantNumber returns.
    ''' </summary>
    <OperationContract()>
    Function GetLastEmployeeDependantMonthsPerTicketEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As Integer?

    ''' <summary>
    ''' Two-argument form. InsertEmployeeMovement2 adds a Commit flag to the same inputs.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer)

    ''' <summary>
    ''' Two-argument form. UpdateEmployeeMovement2 adds Commit.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer)

    ''' <summary>
    ''' Uses the same cluster and MovementID pair as GetEmployeeMovement. DeleteEmployeeMovement2
    ''' adds Commit.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer)

    ''' <summary>
    ''' Starts a group of Update*Details members that each take an Employee entity, a StartDate and
    ''' a PayrollMonth entity. NewUnitID is an Integer, the same type as the UnitID filters of the
    ''' by-unit listing calls.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeUnitDetails(Employee As Employee, StartDate As DateTime, NewUnitID As Integer, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Occupation counterpart, taking the new value as a string code.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeOccupationDetails(Employee As Employee, StartDate As DateTime, NewOccupationCode As String, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Takes both NewGradeCode and OldGradeCode. Service-charge points, overtime eligibility and
    ''' compensation method are nullable, so Nothing differs from zero or False. The month parameter
    ''' is named CurrentPayrollMonth here.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeGradeDetails(Employee As Employee, StartDate As DateTime, NewGradeCode As String, OldGradeCode As String, NewServiceChargePoints As Decimal?, NewEligibleForOvertime As Boolean?, NewOvertimeCompensationMethodID As Integer?, CurrentPayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' EmployeeMovementAllowance is ByRef and comes back to a WCF caller in the reply.
    ''' EmployeeNumber is passed separately as a string.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeAllowancesDetails(ByRef EmployeeMovementAllowance As EmployeeMovementAllowance, EmployeeNumber As String, StartDate As DateTime, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' NewEligibleForBonus is non-nullable, unlike the eligibility values of
    ''' UpdateEmployeeGradeDetails.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeBonusEligibilitiesDetails(Employee As Employee, StartDate As DateTime, NewEligibleForBonus As Boolean, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Marital-state counterpart, taking the new state as a string code.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeMaritalStateDetails(Employee As Employee, StartDate As DateTime, NewMaritalStateCode As String, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' NewMonthsPerTicketEntitlement is Integer?, so it can be Nothing whatever
    ''' NewTicketEntitlement says. Sector and class come as string codes.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeTicketDetails(Employee As Employee, StartDate As DateTime, NewTicketEntitlement As Boolean, NewMonthsPerTicketEntitlement As Integer?, NewTicketSectorCode As String, NewTicketClassCode As String, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Takes a dependant ticket-entitlement entity instead of an Employee. The parameter name is
    ''' plural, but the type is a single entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependantTicketDetails(EmployeeMovementDependantTicketEntitlements As EmployeeMovementDependantTicketEntitlement, StartDate As DateTime, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' NewServiceChargeAmount is nullable while NewServiceChargePoints is not.
    ''' NewFixedServiceChargeAmount is a separate Boolean.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeServiceChargeDetails(Employee As Employee, StartDate As DateTime, NewServiceChargePoints As Decimal, NewServiceChargeAmount As Decimal?, NewFixedServiceChargeAmount As Boolean, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Eligibility is a plain Boolean and the compensation method ID is Integer?. The member name
    ''' keeps its spelling, Eligibilty.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeOvertimeEligibiltyDetails(Employee As Employee, StartDate As DateTime, NewOvertimeEligibity As Boolean, NewOvertimeCompensationMethodID As Integer?, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Published as InsertEmployeeMovement2: the first overload plus Commit.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeMovement2")>
    Sub InsertEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Published as UpdateEmployeeMovement2: the first overload plus Commit.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeMovement2")>
    Sub UpdateEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Published as DeleteEmployeeMovement2: the first overload plus Commit.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeeMovement2")>
    Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' UserID is a String here, unlike the Integer UserID of most members, so callers convert it
    ''' before calling.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesBasicViewForOvertimeSheet(ClusterCode As String, PropertyCode As String, OvertimeDate As Date, UserID As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns Payroll sheet views, not HR views, for one overtime date and document. UserID is an
    ''' Integer here.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeSheetViewByDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    ''' <summary>
    ''' Returns suspension views for one employee.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeSuspensionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As System.Collections.Generic.List(Of Entities.Extensions.Views.HR.Transactions.Suspension)

    ''' <summary>
    ''' EndDate is Date?, so a suspension can be inserted without an end, while StartDate is
    ''' required.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date?, UserID As Integer)

    ''' <summary>
    ''' Adds SuspensionID to the employee key and keeps the required start and optional end.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SuspensionID As Integer, StartDate As Date, EndDate As Date?, UserID As Integer)

    ''' <summary>
    ''' Finds the suspension by cluster, property and SuspensionID, with no employee number.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeSuspension(ClusterCode As String, PropertyCode As String, SuspensionID As Integer, UserID As Integer)

    ''' <summary>
    ''' Published as InsertEmployeeDegree2. It makes the same ByRef round trip of the entity as
    ''' UpdateEmployeeDegree2.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeDegree2")>
    Sub InsertEmployeeDegree(ByRef EmployeeDegree As EmployeeDegree, Commit As Boolean)

    ''' <summary>
    ''' Returns a list of CheckList views for the employee.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCheckListView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.CheckList)

    ''' <summary>
    ''' Takes the list of views back, with no separate key or user parameters.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeCheckList(EmployeeCheckListView As List(Of Entities.Extensions.Views.HR.EmployeeProfile.CheckList))

    ''' <summary>
    ''' Takes an Employee entity, an age-group code and one date, and returns a Decimal amount.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketAccrualByDate(ByVal Employee As Employee, ByVal AgeGroupCode As String, ByVal AccrualDate As Date) As Decimal

    ''' <summary>
    ''' Property-wide vacation query. GetEmployeeVacations adds an employee number.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeVacation)

    <OperationContract()>
    Function GetEmployeeVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeVacation)

    ''' <summary>
    ''' Finds one vacation by the employee key plus VacationTypeCode, AdjustmentFlag and StartDate.
    ''' AdjustmentFlag is a String here, while other vacation members take Adjustment as a Boolean.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal AdjustmentFlag As String, ByVal StartDate As Date) As EmployeeVacation

    ''' <summary>
    ''' UserID is an Integer here, unlike GetEmployeesBasicView.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns a List(Of Integer), the type that the VacationYear arguments of the vacation views
    ''' accept.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationYears(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Integer)

    ''' <summary>
    ''' VacationYear is Integer?, so the signature allows Nothing as well as a year.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationYear As Integer?) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

    ''' <summary>
    ''' Same as GetEmployeeVacationsView, with a VacationTypeCode parameter added.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsViewByVacationTypeCode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationYear As Integer?) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

    ''' <summary>
    ''' Returns a Decimal, so day counts can be fractional, such as 1.5. Credit is a separate
    ''' Boolean.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, VacationStartDate As DateTime, VacationEndDate As DateTime, ByVal Credit As Boolean) As Decimal

    ''' <summary>
    ''' Takes the same type and range as GetEmployeeVacationDays, but without the Credit flag.
    ''' </summary>
    <OperationContract()>
    Function GetActualVacationDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As Date, EndDate As Date) As Decimal

    ''' <summary>
    ''' Returns a List of Vacation views for one requested range, so one range can come back as
    ''' several entries.
    ''' </summary>
    <OperationContract()>
    Function GetSplittedEmployeeVacationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As Date, EndDate As Date, Adjustment As Boolean, Credit As Boolean) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

    ''' <summary>
    ''' Prepayment counterpart of the split view, adding a Description string.
    ''' </summary>
    <OperationContract()>
    Function GetSplittedEmployeePrepaymentVacationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As Date, EndDate As Date, Adjustment As Boolean, Credit As Boolean, Description As String) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

    ''' <summary>
    ''' A Sub that returns its two dates through ByRef parameters. Over WCF both come back in the
    ''' reply and overwrite the caller's variables.
    ''' </summary>
    <OperationContract()>
    Sub GetEmployeeMonthVacationPeriod(Employee As Employee, PayMonth As PayrollMonth, ByRef VacationPeriodStartDate As Date, ByRef VacationPeriodEndDate As Date)

    ''' <summary>
    ''' Takes the adjustment filter as a String flag, as GetEmployeeVacation does.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsWithinPeriodByAdjustmentFlag(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date, Adjustmentflag As String) As IQueryable(Of EmployeeVacation)

    ''' <summary>
    ''' The vacation mode is an enum from Entities.Extensions.Constants. The caller supplies
    ''' MonthDaysModeCode and the accrued-on-off-days flag, the same pair that
    ''' GetEmployeeVacationDays2 takes.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationDaysCountForPayrollCalculation(Employee As Employee, PayrollMonth As PayrollMonth, PayrollCalculationVacationMode As Entities.Extensions.Constants.PayrollCalculationVacationModes, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Decimal

    ''' <summary>
    ''' Same as the AdjustmentFlag form without that filter; the DateTime parameters are the same
    ''' type as Date.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsWithinPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As DateTime, PeriodEndDate As DateTime) As IQueryable(Of EmployeeVacation)

    ''' <summary>
    ''' UserID is Integer?, so a delete can be requested without a user. ApplyValidation and Commit
    ''' are separate flags.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeVacation(EmployeeVacation As EmployeeVacation, UserID As Integer?, ApplyValidation As Boolean, Commit As Boolean)

    ''' <summary>
    ''' Published as GetEmployeeVacationDays2. It works from a caller-supplied list of
    ''' EmployeeVacation entities, not from keys.
    ''' </summary>
    <OperationContract(Name:="GetEmployeeVacationDays2")>
    Function GetEmployeeVacationDays(EmployeeVacations As List(Of EmployeeVacation), VacationPeriodStartDate As Date, VacationPeriodEndDate As Date, MonthDaysModeCode As String, AccruedVacationsOnOffDaysPaid As Boolean) As Decimal

    ''' <summary>
    ''' Returns a query of EmployeeVacation for the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRegularVacations(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeVacation)

    ''' <summary>
    ''' AdjustmentFlag comes between the employee number and the date range and is passed as a
    ''' String.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsOnPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, AdjustmentFlag As String, ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of EmployeeVacation)

    ''' <summary>
    ''' Takes GradeCode explicitly with the employee key, and returns VacationEntitlement views.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsEntitlmentViewForStatusChange(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, GradeCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.VacationEntitlement)

    ''' <summary>
    ''' Takes the Employee and PayrollMonth entities with Commit and returns nothing.
    ''' </summary>
    <OperationContract()>
    Sub CalculateEmployeeVacationEntitlements(Employee As Employee, PayrollMonth As PayrollMonth, Commit As Boolean)

    ''' <summary>
    ''' Names the acting user by login property and login employee number.
    ''' UpdateEmployeeVacationEntitlement2 has no login identity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeVacationEntitlement(EmployeeVacationEntitlement As EmployeeVacationEntitlement, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean)

    ''' <summary>
    ''' Returns the Employee entity that many members here take as input.
    ''' </summary>
    <OperationContract()>
    Function GetEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Employee

    ''' <summary>
    ''' UserID is a String here. IncludeArchived is a plain Boolean.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As String, IncludeArchived As Boolean) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns one SummarizedMainDetails view, the same type that the employee-list views return.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeSummarizedMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails

    ''' <summary>
    ''' Returns IQueryable(Of Employee) for one property and an Integer user.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesWithMonthlyPaymentDuration(ClusterCode As String, PropertyCode As String, UserID As Integer) As IQueryable(Of Employee)

    ''' <summary>
    ''' Returns a value of EmployeeStateEnum from Entities.Extensions.Constants.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeState(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Constants.EmployeeStateEnum

    ''' <summary>
    ''' Answers a Boolean for one Employee and one PayrollMonth entity.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHiredInClosedMonth(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth) As Boolean

    ''' <summary>
    ''' Returns a List of PayrollMonth entities for one Employee.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(ByVal Employee As Employee) As List(Of PayrollMonth)

    ''' <summary>
    ''' Cluster-wide query with an IncludeArchived switch. The Current variant below takes no such
    ''' switch.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByClusterCode(ByVal ClusterCode As String, ByVal IncludeArchived As Boolean) As System.Linq.IQueryable(Of Employee)

    ''' <summary>
    ''' Cluster-wide query of current employees, with no IncludeArchived parameter.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesByClusterCode(ByVal ClusterCode As String) As System.Linq.IQueryable(Of Employee)

    ''' <summary>
    ''' Property-scoped query; the Current and Terminated variants follow with the same key.
    ''' </summary>
    <OperationContract()>
    Function GetEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Employee)

    <OperationContract()>
    Function GetCurrentEmployees(ClusterCode As String, PropertyCode As String) As System.Linq.IQueryable(Of Employee)

    ''' <summary>
    ''' Keeps IncludeArchived, which GetCurrentEmployees does not take.
    ''' </summary>
    <OperationContract()>
    Function GetTerminatedEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Employee)

    ''' <summary>
    ''' ByUserID variants add an Integer UserID to the property scope.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Employee)

    <OperationContract()>
    Function GetCurrentEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer) As System.Linq.IQueryable(Of Employee)

    <OperationContract()>
    Function GetTerminatedEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Employee)

    ''' <summary>
    ''' Returns BasicDetails views, lighter than the SummarizedMainDetails views of
    ''' GetCurrentEmployeesView.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns IQueryable(Of Object), so items must be cast before their members can be read.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationEntitlements(ByVal pmClusterCode As String, ByVal pmPropertyCode As String, ByVal pmEmployeeNumber As String) As IQueryable(Of Object)

    ''' <summary>
    ''' Published as UpdateEmployeeVacationEntitlement2: the entity and Commit, without the login
    ''' property and number.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeVacationEntitlement2")>
    Sub UpdateEmployeeVacationEntitlement(ByVal EmployeeVacationEntitlement As EmployeeVacationEntitlement, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes VacationTypeCode before a PayrollMonth entity. Its Actual counterpart below takes a
    ''' PayMonth string and puts VacationTypeCode after it.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal PayrollMonth As PayrollMonth) As Decimal

    ''' <summary>
    ''' EmployeeNumber, PayMonth and VacationTypeCode are three adjacent strings, so swapped
    ''' positional arguments still compile. Named arguments guard against that.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeActualMonthlyAutoCreditByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String, ByVal VacationTypeCode As String) As Decimal

    ''' <summary>
    ''' Takes the Employee and PayrollMonth entities with Commit and returns nothing.
    ''' </summary>
    <OperationContract()>
    Sub CalculateEmployeeMonthlyAutoCreditByPayMonth(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)

    ''' <summary>
    ''' TicketDate is Date?, so a vacation request can be posted without one. The request itself is
    ''' a WFRequests.VacationRequest object.
    ''' </summary>
    <OperationContract()>
    Sub PostVacationRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal VacationRequest As Entities.Extensions.WFRequests.VacationRequest, ByVal TicketDate As Date?, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes no UserID, unlike the vacation and termination postings.
    ''' </summary>
    <OperationContract()>
    Sub PostWarningRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal WarningRequest As Entities.Extensions.WFRequests.WarningRequest, Commit As Boolean)

    ''' <summary>
    ''' Takes no UserID, like the warning posting.
    ''' </summary>
    <OperationContract()>
    Sub PostRecognitionRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal RecognitionRequest As Entities.Extensions.WFRequests.RecognitionRequest, Commit As Boolean)

    ''' <summary>
    ''' TerminationCalculationDate is a required Date, not a nullable one.
    ''' </summary>
    <OperationContract()>
    Sub PostTerminationRequest(ByVal ClusterCode As String, PropertyCode As String, ByVal RequestID As Integer, ByVal EmployeeNumber As String, ByVal TerminationRequest As Entities.Extensions.WFRequests.TerminationRequest, ByVal TerminationCalculationDate As Date, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes no EmployeeNumber. The caller supplies VacationTypeCode along with the holiday-work
    ''' request.
    ''' </summary>
    <OperationContract()>
    Sub PostPublicHolidayWorkRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, PublicHolidayWorkRequest As Entities.Extensions.WFRequests.PublicHolidaysRequest, VacationTypeCode As String, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Follows the common posting order: cluster, property, RequestID, EmployeeNumber, request,
    ''' user, Commit.
    ''' </summary>
    <OperationContract()>
    Sub PostSalaryTransferRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, SalaryTransferRequest As Entities.Extensions.WFRequests.SalaryTransferRequest, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' The request type is spelled StatesChangeRequest in WFRequests and is used with that
    ''' spelling.
    ''' </summary>
    <OperationContract()>
    Sub PostStatusChangeRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, StatusChangeRequest As Entities.Extensions.WFRequests.StatesChangeRequest, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' EmployeeNumber comes before RequestID here, the reverse of the other Post*Request members,
    ''' so positional callers must follow this order.
    ''' </summary>
    <OperationContract()>
    Sub PostChangePersonalInformationRequest(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, RequestID As Integer, ChangePersonalInformationsRequest As Entities.Extensions.WFRequests.ChangePersonalInformationsRequest, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Archived counterpart of the current and terminated BasicDetails lists, using an Integer
    ''' UserID.
    ''' </summary>
    <OperationContract()>
    Function GetArchivedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' The ByUnitID variants add an Integer UnitID after UserID.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    <OperationContract()>
    Function GetArchivedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns SummarizedMainDetails views. The matching BasicView calls above return the lighter
    ''' BasicDetails type.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetArchivedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetCurrentEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetTerminatedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetArchivedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    ''' <summary>
    ''' The pay month is passed as a string code here, not as a PayrollMonth entity.
    ''' </summary>
    <OperationContract()>
    Function IsEmployeeBlocked(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As Boolean

    ''' <summary>
    ''' IncludeArchived and IncludeChildrenAdminUnitEmployees are adjacent Booleans, so their order
    ''' matters for positional callers.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByUnitID(ClusterCode As String, PropertyCode As String, UnitID As Integer, IncludeArchived As Boolean, IncludeChildrenAdminUnitEmployees As Boolean) As IQueryable(Of Employee)

    ''' <summary>
    ''' Returns a query of Employee entities for a single employee key, so the result can hold more
    ''' than one employee.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeReportingTo(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Employee)

    ''' <summary>
    ''' Returns only a Boolean. The LoginPassword string travels in the request message.
    ''' </summary>
    <OperationContract()>
    Function EmployeeCanLogin(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, LoginPassword As String) As Boolean

    ''' <summary>
    ''' Returns a Boolean and also fills AdminUnits through ByRef. Over WCF the list comes back in
    ''' the reply and replaces the caller's variable.
    ''' </summary>
    <OperationContract()>
    Function EmployeeIsUnitHead(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, ByRef AdminUnits As List(Of Entities.Extensions.Views.Setup.Organization.AdminUnit.BasicDetails)) As Boolean

    ''' <summary>
    ''' Names the viewer by login property and login employee number instead of a UserID.
    ''' </summary>
    <OperationContract()>
    Function GetRecruitedEmployeesView(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()>
    Function GetRecruitedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, UnitID As Integer) As System.Collections.Generic.List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    ''' <summary>
    ''' Same login identity, with LoginEmployeePropertyCode named as in other members.
    ''' </summary>
    <OperationContract()>
    Function GetRecruitedEmployeesBasicDetailsView(ClusterCode As String, PropertyCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' PropertyCode comes after the two login strings, unlike most members. With four string
    ''' parameters, a positional swap still compiles.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByLoginEmployeeNumber(ClusterCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, PropertyCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Employee)

    ''' <summary>
    ''' Returns a List(Of Date) for one Employee over a start and end date.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeOffDaysOnPeriod(Employee As Employee, PeriodStartDate As Date, PeriodEndDate As Date) As System.Collections.Generic.List(Of Date)

    ''' <summary>
    ''' Parameters carry a pm prefix; IncludeArchived is the last one.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByOccupationCode(pmClusterCode As String, pmPropertyCode As String, pmOccupationCode As String, pmIncludeArchived As Boolean) As System.Linq.IQueryable(Of Employee)

    ''' <summary>
    ''' Returns a PayrollMonth entity of the kind the Update*Details members accept.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentPayrollMonth(ClusterCode As String, PropertyCode As String) As PayrollMonth

    ''' <summary>
    ''' Returns a PayrollMonth entity for the same cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetLastClosedPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As PayrollMonth

    ''' <summary>
    ''' Takes only the Employee entity and answers a Boolean.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasClosedMonthlyPayroll(pmEmployee As Employee) As Boolean

    <OperationContract()>
    Function GetEmployeeJobDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.JobDetails

    ''' <summary>
    ''' Takes only the JobDetails view, with no user or Commit parameter.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeJobDetails(JobDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.JobDetails)

    ''' <summary>
    ''' Returns a query of EmployeeDependant entities for one employee.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDependantsByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeDependant)

    ''' <summary>
    ''' Returns an Integer, the type of the DependantNumber parameters below.
    ''' </summary>
    <OperationContract()>
    Function GetNewEmployeeDependantNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Integer

    ''' <summary>
    ''' Takes a DependantMainDetails view with UserID and Commit.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeDependantMainDetails(EmployeeDependantMainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails, UserID As Integer, Commit As Boolean)

    <OperationContract()>
    Sub UpdateEmployeeDependantMainDetails(EmployeeDependantMainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Finds the dependant by the employee key plus an Integer DependantNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Entity form of the dependant update, with Commit but no user.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDependant(EmployeeDependant As EmployeeDependant, Commit As Boolean)

    ''' <summary>
    ''' Returns a list of Education views.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeEducationView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.Education)

    ''' <summary>
    ''' Returns Payroll overtime sheet views for one employee and pay month.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeSheetViewByEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As System.Collections.Generic.List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    ''' <summary>
    ''' Returns a single Overtime view, found by month, date, document and employee.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Overtime

    ''' <summary>
    ''' Returns the document numbers for one overtime date as strings.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date) As List(Of String)

    ''' <summary>
    ''' The date parameter is named OTDate here. Its result answers whether the date and document
    ''' pair is already used.
    ''' </summary>
    <OperationContract()>
    Function OvertimeDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OTDate As Date, ByVal DocumentNumber As String) As Boolean

    ''' <summary>
    ''' Takes an input OvertimeRate and returns a Decimal pay rate for the employee and date.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimePayRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal EmployeeNumber As String, ByVal OvertimeRate As Decimal) As Decimal

    ''' <summary>
    ''' Returns a list of PreviousJob views.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePreviousJobsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.PreviousJob)

    ''' <summary>
    ''' The document comes as a byte array with a separate type string, as for degrees.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As DateTime, EndDate As DateTime, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument As Byte(), PreviousJobDocumentType As String, Commit As Boolean)

    ''' <summary>
    ''' DeleteEmployeePreviousJob finds a job by the employee key and StartDate. OriginalStartDate
    ''' names the record as it was, so an update can change its start date.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As DateTime, EndDate As DateTime, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument As Byte(), PreviousJobDocumentType As String, OriginalStartDate As DateTime, Commit As Boolean)

    ''' <summary>
    ''' Finds the job by the employee key plus StartDate, so this call can reach at most one job per
    ''' start date.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As DateTime, Commit As Boolean)

    ''' <summary>
    ''' Published as InsertEmployeePreviousJob2. It takes an EmployeePrevJob entity ByVal, with no
    ''' Commit flag.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeePreviousJob2")>
    Sub InsertEmployeePreviousJob(pmEmployeePreviousJob As EmployeePrevJob)

    ''' <summary>
    ''' Published as UpdateEmployeePreviousJob2, with the same entity and no Commit.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeePreviousJob2")>
    Sub UpdateEmployeePreviousJob(pmEmployeePreviousJob As EmployeePrevJob)

    ''' <summary>
    ''' Published as DeleteEmployeePreviousJob2, with the same entity and no Commit.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeePreviousJob2")>
    Sub DeleteEmployeePreviousJob(pmEmployeePreviousJob As EmployeePrevJob)

    ''' <summary>
    ''' Returns EmployeeBank rows for a whole property, the same type as GetEmployeeBanks.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeSalaryTransfersByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeBank)

    ''' <summary>
    ''' Bank branches filtered by bank code, with pm-prefixed parameters.
    ''' </summary>
    <OperationContract()>
    Function GetBankBranchesByBankCode(pmClusterCode As String, pmPropertyCode As String, pmBankCode As String) As IQueryable(Of BankBranch)

    ''' <summary>
    ''' The name is spelled GetBankBranchs and must be called with that spelling.
    ''' </summary>
    <OperationContract()>
    Function GetBankBranchs(ClusterCode As String, PropertyCode As String) As IQueryable(Of BankBranch)

    <OperationContract()>
    Function GetBanks(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of Bank)

    ''' <summary>
    ''' Finds one allowance by the employee key plus AllowanceCode.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String) As EmployeeAllowance

    ''' <summary>
    ''' Entity form with Commit.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance, Commit As Boolean)

    <OperationContract()>
    Sub UpdateEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance, Commit As Boolean)

    ''' <summary>
    ''' Published as DeleteEmployeeAllowance3: the entity alone, with no Commit and no login
    ''' identity.
    ''' </summary>
    <OperationContract(Name:="DeleteEmployeeAllowance3")>
    Sub DeleteEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance)

    ''' <summary>
    ''' Published as InsertEmployeeAllowance2. EndDate is Date?, so an allowance can be open-ended,
    ''' and the login parameters are required.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeAllowance2")>
    Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Published as InsertEmployeeAllowance3, adding ApplyValidation. Its optional login defaults
    ''' do not appear in the service description.
    ''' </summary>
    <OperationContract(Name:="InsertEmployeeAllowance3")>
    Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing)

    ''' <summary>
    ''' Published as UpdateEmployeeAllowance2. OriginalAllowanceCode lets the code itself change.
    ''' Dates come before AllowanceAmount here, the reverse of the insert forms.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeAllowance2")>
    Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Published as UpdateEmployeeAllowance3, adding ApplyValidation. The login parameters are
    ''' optional.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeAllowance3")>
    Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing)

    ''' <summary>
    ''' Takes both the Employee and the EmployeeVacation entities. UserID is Integer?, and
    ''' PrepaymentVacation, ApplyValidation and Commit are separate flags.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeVacation(ByVal Employee As Employee, ByVal EmployeeVacation As EmployeeVacation, ByVal UserID As Integer?, ByVal PrepaymentVacation As Boolean, ByVal ApplyValidation As Boolean, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns a query of PayrollMonth entities for one cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of PayrollMonth)

#Region "Declared as the Daltedex contract declares them"

    ''' <summary>
    ''' Returns the next employee number as a string, chosen by employee type code.
    ''' </summary>
    <OperationContract()>
    Function GetNextEmployeeNumberByEmployeeTypeCode(ClusterCode As String, PropertyCode As String, EmployeeTypeCode As String) As String

    ''' <summary>
    ''' Published as UpdateEmployeeDependantOfficialDocument2. OriginalDocumentTypeCode, a String,
    ''' names the document as it was, and OfficalDocumentView carries the new values.
    ''' </summary>
    <OperationContract(Name:="UpdateEmployeeDependantOfficialDocument2")>
    Sub UpdateEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, OfficalDocumentView As Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, OriginalDocumentTypeCode As String, Commit As Boolean)

    ''' <summary>
    ''' Takes DocumentTypeCode as an Integer, with the employee key and DependantNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, DocumentTypeCode As Integer, Commit As Boolean)

    ''' <summary>
    ''' Scoped to a cluster and property only, the same codes GetPossibleEvents takes.
    ''' </summary>
    <OperationContract()>
    Sub ProcessEvents(ClusterCode As String, PropertyCode As String)

    ''' <summary>
    ''' OriginalAdjustmentFlag, OriginalStartDate and OriginalEndDate name the vacation as it was,
    ''' while Adjustment, Credit and the new range describe it after the update. A vacation can
    ''' therefore move to new dates in a single call.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, Adjustment As Boolean, Credit As Boolean, VacationDays As Decimal, Description As String, OriginalAdjustmentFlag As String, OriginalStartDate As Date, OriginalEndDate As Date, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Finds the prepayment vacation by PrepaymentID, with the employee key and the new range.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, VacationDays As Decimal, Description As String, PrepaymentID As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' EmployeePropertyCode, LoginEmployeeNumber and EmployeeNumber are all strings, so their order
    ''' matters for positional callers.
    ''' </summary>
    <OperationContract()>
    Function GetUsedMovementTypesByLoginEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeePropertyCode As String,
                                                       LoginEmployeeNumber As String, EmployeeNumber As String) As IQueryable(Of MovementType)

    ''' <summary>
    ''' Returns Prepayment views for one employee.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePrepaymentsViewForReturnFromVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Entities.Extensions.Views.HR.Transactions.Prepayment)

    ''' <summary>
    ''' Finds the prepayment by cluster, property and PrepaymentID, with no employee number.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePrepaymentActualReturnDate(ClusterCode As String, PropertyCode As String, PrepaymentID As Integer, ActualReturnDate As Date, UserID As Integer)

    ''' <summary>
    ''' One overtime line is keyed by month, date, document and employee. Hours and rate are
    ''' Decimals, and Accrued is a Boolean.
    ''' </summary>
    <OperationContract()>
    Sub InsertOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes OriginalEmployeeNumber and NewEmployeeNumber, so an update can move a line from one
    ''' employee to another within the same document.
    ''' </summary>
    <OperationContract()>
    Sub UpdateOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, OriginalEmployeeNumber As String, NewEmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes no PayMonth. The line is found by date, document and employee.
    ''' </summary>
    <OperationContract()>
    Sub DeleteOvertime(ClusterCode As String, PropertyCode As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes a StartDate and EndDate range without a single OvertimeDate.
    ''' </summary>
    <OperationContract()>
    Sub PostOvertimeSheetDayByDay(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean)

#End Region

#Region "Called through GetHR()"

    ''' <summary>
    ''' Takes the full list of SalaryTransfer views for one employee, with a separate
    ''' ApplyUserValidation switch.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeSalaryTransfers(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SalaryTransfers As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer), UserID As Integer, ApplyUserValidation As Boolean)

    ''' <summary>
    ''' Returns one EmployeeDependant by the employee key and DependantNumber.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As EmployeeDependant

    ''' <summary>
    ''' Returns ticket entities for a whole property.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTicketsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeTicket)

    ''' <summary>
    ''' Returns CareerTermination entities for a whole property.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTerminationsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of CareerTermination)

    ''' <summary>
    ''' Answers a Boolean for one Employee and PayrollMonth.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasFutureTerminationCalculation(Employee As Employee, PayrollMonth As PayrollMonth) As Boolean

    ''' <summary>
    ''' Returns an Integer count. The caller supplies MonthDaysModeCode, as in the vacation-day
    ''' calculations.
    ''' </summary>
    <OperationContract()>
    Function GetFutureTerminationEmployeeExtraDays(Employee As Employee, PayrollMonth As PayrollMonth, MonthDaysModeCode As String) As Integer

    ''' <summary>
    ''' Takes a PrepaymentID with the new vacation range; UpdateEmployeePrepaymentVacation uses the
    ''' same parameter order.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, VacationDays As Decimal, Description As String, PrepaymentID As Integer, UserID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Takes only a WFRequestID and the login identity, unlike the typed Post*Request members that
    ''' also take the request object.
    ''' </summary>
    <OperationContract()>
    Sub PostWFRequest(ClusterCode As String, PropertyCode As String, WFRequestID As Integer, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean)

    ''' <summary>
    ''' Returns nothing, so a caller learns the result only as normal completion or as an exception.
    ''' ValidateCount and ValidateSalary are adjacent Booleans whose order matters.
    ''' </summary>
    <OperationContract()>
    Sub ValidateBudget(ClusterCode As String, PropertyCode As String, BudgetYear As Integer, UnitID As Integer, OccupationCode As String, EmployeeNumber As String, CurrentBasicSalary As Decimal, EmployeeCurrencyCode As String, pmMasterCurrencyCode As String, CurrentPayMonth As PayrollMonth, ValidateCount As Boolean, ValidateSalary As Boolean)

    ''' <summary>
    ''' PeriodEndDate is Date?, so the period can be left without an end. ExcludeSuspensions is a
    ''' separate Boolean.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTotalDaysByPayrollMonth(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?, ExcludeSuspensions As Boolean) As Decimal

    ''' <summary>
    ''' Finds the prepayment vacation by the employee key, VacationTypeCode and StartDate.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeePrepaymentVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal UserID As Integer, ByVal Commit As Boolean)

#End Region

End Interface
