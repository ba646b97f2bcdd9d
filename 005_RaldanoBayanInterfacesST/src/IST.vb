' Declares the WCF service contract through which clients reach setup and configuration operations
' for organization, payroll, HR, security, back office, workflow, reports, training and time
' keeping. Nearly every member carries OperationContract and so becomes its own message operation;
' where two members share a method name, Name gives one of them a distinct wire name, because a
' contract cannot expose two operations with the same name. Most operations are scoped by a
' ClusterCode and PropertyCode pair. Reads come back as IQueryable or List results and writes are
' Subs. Many writes take the same Commit flag that SaveChanges takes, and a trailing region keeps
' older signatures under numbered wire names next to their replacements.
Imports System.ServiceModel
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views.Setup
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Benefits
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.ExternalInterface
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Workflow
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Report.Custom
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Training
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Cluster.TimeKeeping

''' <summary>
''' Setup Interface 
''' </summary>
<ServiceContract()>
Public Interface IST

#Region "Main"

    ''' <summary>
    ''' Takes nothing but a Commit flag, so the message carries no entity or key; anything this call
    ''' persists must already be held by the service instance from earlier calls.
    ''' SaveBatchGridChanges in the Batch region has the same single-flag shape.
    ''' </summary>
    <OperationContract()>
    Sub SaveChanges(ByVal Commit As Boolean)

#End Region

#Region "Organization"

#Region "Properties"

    ''' <summary>
    ''' Scoped by ClusterCode alone, while most reads in this contract also take a PropertyCode. The
    ''' element type is written [Property] because Property is a Visual Basic keyword; the brackets
    ''' name the entity type and do not declare a property.
    ''' </summary>
    <OperationContract()>
    Function GetProperties(ByVal ClusterCode As String) As IQueryable(Of [Property])

    ''' <summary>
    ''' Looks up one [Property] by the ClusterCode and PropertyCode pair, the same pair that scopes
    ''' almost every other operation in this contract.
    ''' </summary>
    <OperationContract()>
    Function GetProperty(ByVal ClusterCode As String, ByVal PropertyCode As String) As [Property]

    ''' <summary>
    ''' TheProperty is ByRef, so over WCF it travels both ways and the client's variable is replaced
    ''' by whatever state the service leaves in it. The two LoginEmployee arguments identify the
    ''' calling employee by property code and number; InsertProperty2 in the legacy region
    ''' identifies the caller by an Integer LoginUserID instead.
    ''' </summary>
    <OperationContract()>
    Sub InsertProperty(ByRef TheProperty As [Property], ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)

    ''' <summary>
    ''' Also ByRef, so the entity as the service ends up holding it is sent back in the reply.
    ''' Unlike InsertProperty, no identity of the calling employee is passed.
    ''' </summary>
    <OperationContract>
    Sub UpdateProperty(ByRef TheProperty As [Property])

    ''' <summary>
    ''' Deletes by key pair rather than by entity, so a caller needs only the two codes and not a
    ''' loaded [Property].
    ''' </summary>
    <OperationContract>
    Sub DeleteProperty(ByVal ClusterCode As String, ByVal PropertyCode As String)

#End Region

#Region "Admin Units"

    ''' <summary>
    ''' Returns AdminUnit entities for one property as a query. The variants that take an Active
    ''' filter or build a hierarchy return materialised Lists instead.
    ''' </summary>
    <OperationContract()>
    Function GetAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit)

    ''' <summary>
    ''' Active is a nullable Boolean, so callers can pass True, False or Nothing; how each of the
    ''' three is treated rests with the implementation. The result is a List rather than a query.
    ''' </summary>
    <OperationContract()>
    Function GetAdminUnitsWithParents(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of AdminUnit)

    ''' <summary>
    ''' Admin units are identified by an Integer UnitID inside the cluster and property, while most
    ''' setup records in this contract use String codes.
    ''' </summary>
    <OperationContract>
    Function GetAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As AdminUnit

    ''' <summary>
    ''' Returns AdminUnitView projections rather than entities and takes the same three-state Active
    ''' argument as GetAdminUnitsWithParents.
    ''' </summary>
    <OperationContract>
    Function GetAdminUnitsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of AdminUnitView)

    ''' <summary>
    ''' The result type is reached through the Views.Setup.Organization.AdminUnit path, which keeps
    ''' this AdminUnitOccupation view apart from the AdminUnit entity used by the neighbouring
    ''' members.
    ''' </summary>
    <OperationContract>
    Function GetAdminUnitOccupationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As List(Of Views.Setup.Organization.AdminUnit.AdminUnitOccupation)

    ''' <summary>
    ''' ClusterCode has no ByVal keyword; in Visual Basic a parameter without a passing keyword is
    ''' still passed by value, so it behaves like the other two. The Boolean answer concerns the
    ''' single unit named by the three keys.
    ''' </summary>
    <OperationContract>
    Function AdminUnitHasLastLevelTransactions(ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As Boolean

    ''' <summary>
    ''' Same keys and result type as GetAdminUnits, so the difference between the two lies entirely
    ''' in the implementation.
    ''' </summary>
    <OperationContract()>
    Function GetLastLevelAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit)

    ''' <summary>
    ''' Takes the same two keys as GetLastLevelAdminUnits and returns the same element type; the
    ''' pair differ only in what the implementation selects.
    ''' </summary>
    <OperationContract()>
    Function GetActiveLastLevelAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit)

    ''' <summary>
    ''' The AdminUnit is passed ByVal, unlike the [Property] in InsertProperty, so nothing the
    ''' service changes on it is sent back to the client.
    ''' </summary>
    <OperationContract()>
    Sub InsertAdminUnit(ByVal AdminUnit As AdminUnit)

    ''' <summary>
    ''' ByVal as well, so any state the service adds while updating stays on the server side.
    ''' </summary>
    <OperationContract>
    Sub UpdateAdminUnit(ByVal AdminUnit As AdminUnit)

    ''' <summary>
    ''' Deletes by the full three-part key, the same key GetAdminUnit uses to read one unit.
    ''' </summary>
    <OperationContract()>
    Sub DeleteAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer)

    ''' <summary>
    ''' Carries no OperationContract, so WCF leaves it out of the contract and clients cannot call
    ''' it. Any implementing class must still provide it, and only code holding the implementing
    ''' type or this interface can reach it.
    ''' </summary>
    Function GetAdminUnitLevelNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As Integer

    ''' <summary>
    ''' Starts from a unit named by its three keys; the overload below starts from an AdminUnit
    ''' entity instead.
    ''' </summary>
    <OperationContract()>
    Function GetParentAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of AdminUnit)

    ''' <summary>
    ''' Overloads GetParentAdminUnits by parameter list. Name gives it the wire name
    ''' GetParentAdminUnits2, because WCF refuses a contract with two operations named
    ''' GetParentAdminUnits when the service description is built. A generated client proxy
    ''' therefore shows GetParentAdminUnits and GetParentAdminUnits2 as two separate operations.
    ''' </summary>
    <OperationContract(Name:="GetParentAdminUnits2")>
    Function GetParentAdminUnits(ByVal AdminUnit As AdminUnit) As IQueryable(Of AdminUnit)

    ''' <summary>
    ''' Takes the whole AdminUnit rather than its keys and returns a List, while the parent lookups
    ''' above return a query.
    ''' </summary>
    <OperationContract()>
    Function GetChildAdminUnits(ByVal AdminUnit As AdminUnit) As List(Of AdminUnit)

    ''' <summary>
    ''' Returns UnitOccupationGradeView rows for one property; it takes no unit or occupation, so
    ''' any filtering beyond the property is done by the implementation.
    ''' </summary>
    <OperationContract()>
    Function GetActiveUnitOccupationGrades(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of UnitOccupationGradeView)

    ''' <summary>
    ''' UserID is an Integer, matching the key type of User records in the security region; the
    ''' hierarchical variant below takes the same arguments but returns a List.
    ''' </summary>
    <OperationContract>
    Function GetAdminUnitsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As IQueryable(Of AdminUnit)

    ''' <summary>
    ''' Same three arguments as GetAdminUnitsByUserID, but the reply is a materialised List. The
    ''' spelling Hirarchical is part of the operation's wire name, so clients must use it exactly.
    ''' </summary>
    <OperationContract>
    Function GetHirarchicalAdminUnitsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of AdminUnit)

    ''' <summary>
    ''' Returns the lighter BasicDetails projection of admin units with the same nullable Active
    ''' filter as GetAdminUnitsView.
    ''' </summary>
    <OperationContract()>
    Function GetAdminUnitsBasicView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of Views.Setup.Organization.AdminUnit.BasicDetails)

    ''' <summary>
    ''' Besides the target property it takes a second property code and an employee number
    ''' identifying the logged-in employee, so the caller's identity travels with the request
    ''' alongside the OccupationCode filter.
    ''' </summary>
    <OperationContract>
    Function GetActiveAdminUnitsByOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String, ByVal EmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of AdminUnit)

    ''' <summary>
    ''' Same arguments as GetHirarchicalAdminUnitsByUserID; the two differ only in what the
    ''' implementation selects.
    ''' </summary>
    <OperationContract()>
    Function GetHirarchicalActiveAdminUnitsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of AdminUnit)

    ''' <summary>
    ''' Parallel to GetActiveAdminUnitsByOccupation with a GradeCode filter. The last parameter is
    ''' declared loginEmployeeNumber in lower camel case; Visual Basic ignores the case, but the
    ''' element name in the WCF message keeps it as declared.
    ''' </summary>
    <OperationContract()>
    Function GetActiveAdminUnitsByGradeCode(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String, ByVal EmployeePropertyCode As String, ByVal loginEmployeeNumber As String) As List(Of AdminUnit)

    ''' <summary>
    ''' Identifies the caller by EmployeePropertyCode and LoginEmployeeNumber, like the occupation
    ''' and grade variants, but returns a query rather than a List.
    ''' </summary>
    <OperationContract>
    Function GetAdminUnitsByLoginEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As IQueryable(Of AdminUnit)

#End Region

#Region "Occupations"

    ''' <summary>
    ''' Occupations are keyed by a String OccupationCode within the cluster and property; this read
    ''' returns the full entity set as a query.
    ''' </summary>
    <OperationContract>
    Function GetOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Occupation)

    ''' <summary>
    ''' Returns the BasicDetails projection of occupations, with the same three-state Active filter
    ''' used for admin units.
    ''' </summary>
    <OperationContract()>
    Function GetOccupationsBasicView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of Views.Setup.Organization.Occupation.BasicDetails)

    ''' <summary>
    ''' Reads one Occupation by the three-part key that DeleteOccupation below also uses.
    ''' </summary>
    <OperationContract()>
    Function GetOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As Occupation

    ''' <summary>
    ''' Returns the admin units linked to one occupation as OccupationAdminUnit view rows;
    ''' GetGradeOccupationsView in the grades region gives the matching grade side.
    ''' </summary>
    <OperationContract()>
    Function GetOccupationAdminUnitsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As List(Of Views.Setup.Organization.Occupation.OccupationAdminUnit)

    ''' <summary>
    ''' Returns grade links for one occupation as OccupationGrade view rows, a different type from
    ''' the Entities.OccupationGrade returned by GetOccupationGrades.
    ''' </summary>
    <OperationContract()>
    Function GetOccupationGradesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As List(Of Views.Setup.Organization.Occupation.OccupationGrade)

    ''' <summary>
    ''' Takes the entity ByVal, so the service's copy after insert is not returned to the client.
    ''' </summary>
    <OperationContract>
    Sub InsertOccupation(ByVal Occupation As Occupation)

    ''' <summary>
    ''' Replaces an Occupation by passing the whole entity rather than individual fields.
    ''' </summary>
    <OperationContract>
    Sub UpdateOccupation(ByVal Occupation As Occupation)

    ''' <summary>
    ''' Deletes by the three-part key, so the caller does not need to send the entity.
    ''' </summary>
    <OperationContract()>
    Sub DeleteOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String)

    ''' <summary>
    ''' Filters occupations by an Integer UnitID; GetActiveOccupationsByAdminUnitAndGrade adds a
    ''' GradeCode on top of the same key.
    ''' </summary>
    <OperationContract()>
    Function GetActiveOccupationsByAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of Occupation)

    ''' <summary>
    ''' Same two keys as GetOccupations; the difference lies in what the implementation selects.
    ''' </summary>
    <OperationContract>
    Function GetActiveOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Occupation)

    ''' <summary>
    ''' The element type is written Entities.OccupationGrade to separate the entity from the
    ''' OccupationGrade view type used by GetOccupationGradesView.
    ''' </summary>
    <OperationContract()>
    Function GetOccupationGrades(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.OccupationGrade)

    ''' <summary>
    ''' The key has four parts, with GradeCode before OccupationCode; callers must keep that order,
    ''' since both are Strings and a swap would not be caught at compile time.
    ''' </summary>
    <OperationContract()>
    Function GetOccupationGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String, ByVal OccupationCode As String) As Entities.OccupationGrade

    ''' <summary>
    ''' Combines the UnitID filter of GetActiveOccupationsByAdminUnit with a GradeCode, still
    ''' returning a query.
    ''' </summary>
    <OperationContract()>
    Function GetActiveOccupationsByAdminUnitAndGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal GradeCode As String) As IQueryable(Of Occupation)

#End Region

#Region "Grade Levels"

    ''' <summary>
    ''' Grade levels are keyed by a String LevelCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetGradeLevels(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of GradeLevel)

    ''' <summary>
    ''' Reads one GradeLevel by the same three-part key that DeleteGradeLevel uses.
    ''' </summary>
    <OperationContract()>
    Function GetGradeLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LevelCode As String) As GradeLevel

    ''' <summary>
    ''' Takes the whole GradeLevel entity ByVal, so nothing is returned to the caller.
    ''' </summary>
    <OperationContract>
    Sub InsertGradeLevel(ByVal GradeLevel As GradeLevel)

    ''' <summary>
    ''' Update counterpart of InsertGradeLevel, with the same ByVal entity shape.
    ''' </summary>
    <OperationContract>
    Sub UpdateGradeLevel(ByVal GradeLevel As GradeLevel)

    ''' <summary>
    ''' LevelCode has no ByVal keyword, which in Visual Basic still passes it by value, so it
    ''' behaves like the two codes before it.
    ''' </summary>
    <OperationContract()>
    Sub DeleteGradeLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, LevelCode As String)

#End Region

#Region "Grades"

    ''' <summary>
    ''' Grades are keyed by a String GradeCode; this read returns every Grade for the property as a
    ''' query.
    ''' </summary>
    <OperationContract()>
    Function GetGrades(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Grade)

    ''' <summary>
    ''' Reads one Grade by the three-part key shared with DeleteGrade.
    ''' </summary>
    <OperationContract()>
    Function GetGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String) As Grade

    ''' <summary>
    ''' Returns the occupations linked to one grade as GradeOccupation view rows, the counterpart of
    ''' GetOccupationGradesView.
    ''' </summary>
    <OperationContract()>
    Function GetGradeOccupationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String) As List(Of Views.Setup.Organization.Grade.GradeOccupation)

    ''' <summary>
    ''' Takes the entity ByVal; nothing is sent back to the caller.
    ''' </summary>
    <OperationContract>
    Sub InsertGrade(ByVal Grade As Grade)

    ''' <summary>
    ''' Same ByVal entity shape as InsertGrade.
    ''' </summary>
    <OperationContract>
    Sub UpdateGrade(ByVal Grade As Grade)

    ''' <summary>
    ''' Deletes by key rather than entity, like the other organization deletes.
    ''' </summary>
    <OperationContract()>
    Sub DeleteGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String)

    ''' <summary>
    ''' Filters grades by OccupationCode and returns a query, mirroring
    ''' GetActiveOccupationsByAdminUnitAndGrade from the occupation side.
    ''' </summary>
    <OperationContract>
    Function GetActiveGradesByOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As IQueryable(Of Grade)

#End Region

#Region "Unit Occupations"

    ''' <summary>
    ''' Returns UnitOccupation entities for one property as a query; single records need both a
    ''' UnitID and an OccupationCode.
    ''' </summary>
    <OperationContract()>
    Function GetUnitOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of UnitOccupation)

    ''' <summary>
    ''' Returns AdminUnitOccupation view rows for one unit, the same element type that
    ''' GetAdminUnitOccupationsView returns.
    ''' </summary>
    <OperationContract()>
    Function GetActiveUnitOccupationsViewByUnitID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As List(Of Views.Setup.Organization.AdminUnit.AdminUnitOccupation)

    ''' <summary>
    ''' A unit occupation is identified by four parts: cluster, property, Integer UnitID and String
    ''' OccupationCode.
    ''' </summary>
    <OperationContract()>
    Function GetUnitOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String) As UnitOccupation

    ''' <summary>
    ''' Takes the four-part unit occupation key plus an Integer RecursiveLevel; the non-level
    ''' variant below takes only the key, so the depth limit exists only here.
    ''' </summary>
    <OperationContract()>
    Function GetSupervisorChartByLevelView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal RecursiveLevel As Integer) As List(Of Views.Setup.Organization.OrganizationalChart)

    ''' <summary>
    ''' Same key as the by-level variant but without RecursiveLevel; both return OrganizationalChart
    ''' rows.
    ''' </summary>
    <OperationContract()>
    Function GetSupervisorChartView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String) As List(Of Views.Setup.Organization.OrganizationalChart)

    ''' <summary>
    ''' Takes a separate SupervisorPropertyCode next to PropertyCode, so the supervisor's property
    ''' and the candidates' property are passed independently.
    ''' </summary>
    <OperationContract()>
    Function GetSubordinateCandidatesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SupervisorPropertyCode As String, ByVal SupervisorUnitID As Integer, ByVal SupervisorOccupationCode As String) As List(Of Views.Setup.Organization.OrganizationalChart)

    ''' <summary>
    ''' Takes no cluster or property keys; everything needed is read from the OrganizationalChart
    ''' rows passed in, such as those returned by the chart and candidate reads above.
    ''' </summary>
    <OperationContract()>
    Function GetUnitOccupationEmployeesView(ByVal UnitOccupations As List(Of Views.Setup.Organization.OrganizationalChart)) As List(Of EmployeesView)

    ''' <summary>
    ''' Takes two UnitOccupation entities and a Commit flag; both travel ByVal, so neither is
    ''' returned to the caller after the update.
    ''' </summary>
    <OperationContract()>
    Sub UpdateUnitOccupationSupervisor(ByVal UnitOccupation As UnitOccupation, ByVal SupervisorUnitOccupation As UnitOccupation, ByVal Commit As Boolean)

#End Region

#Region "Org Chart"

    ''' <summary>
    ''' Board members are read as BoardMember view rows for one property; the candidates read below
    ''' returns the same view type.
    ''' </summary>
    <OperationContract>
    Function GetBoardMembersView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Organization.BoardMember)

    ''' <summary>
    ''' Returns BoardMember rows like GetBoardMembersView, so a caller can move rows between the two
    ''' lists without conversion.
    ''' </summary>
    <OperationContract>
    Function GetBoardMemberCandidatesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Organization.BoardMember)

    ''' <summary>
    ''' Identifies the employee by EmployeeNumber alone within the given property and carries a
    ''' Commit flag like SaveChanges.
    ''' </summary>
    <OperationContract>
    Sub InsertBoardMember(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' Same key and Commit shape as InsertBoardMember, so add and remove calls are symmetric.
    ''' </summary>
    <OperationContract>
    Sub DeleteBoardMember(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)

#End Region

#End Region

#Region "Payroll"

#Region "Employee Types"

    ''' <summary>
    ''' Employee types are keyed by a String EmployeeTypeCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeType)

    ''' <summary>
    ''' Reads one EmployeeType by the three-part key shared with DeleteEmployeeType.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String) As EmployeeType

    ''' <summary>
    ''' Filters employee types by a String PaymentDuration; the system view GetPaymentDurations
    ''' returns PaymentDuration records that a caller can pick the filter value from.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTypesByPaymentDuration(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PaymentDuration As String) As IQueryable(Of EmployeeType)

    ''' <summary>
    ''' Takes the entity ByVal; nothing comes back to the caller.
    ''' </summary>
    <OperationContract>
    Sub InsertEmployeeType(ByVal EmployeeType As EmployeeType)

    ''' <summary>
    ''' Update counterpart of InsertEmployeeType.
    ''' </summary>
    <OperationContract>
    Sub UpdateEmployeeType(ByVal EmployeeType As EmployeeType)

    ''' <summary>
    ''' Deletes by the three-part key rather than by entity.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String)

#End Region

#Region "Attendance"

    ''' <summary>
    ''' Returns a single AttendanceSetup per cluster and property, with no further key, so there is
    ''' one such record for each pair.
    ''' </summary>
    <OperationContract()>
    Function GetAttendanceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As AttendanceSetup

    ''' <summary>
    ''' Takes the whole AttendanceSetup; there is no insert counterpart in this contract, so this
    ''' update is the only write for it here.
    ''' </summary>
    <OperationContract>
    Sub UpdateAttendanceSetup(ByVal AttendanceSetup As AttendanceSetup)

    ''' <summary>
    ''' Returns discrepancy rules as view rows; the type name DiscrepanyRule is spelled as declared
    ''' in the views namespace.
    ''' </summary>
    <OperationContract()>
    Function GetDiscrepancyRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Attendance.DiscrepanyRule)

    ''' <summary>
    ''' Takes the whole list of DiscrepanyRule rows in one call rather than one rule at a time, and
    ''' carries no keys of its own.
    ''' </summary>
    <OperationContract()>
    Sub UpdateDiscrepancyRules(ByVal DiscrepancyRulesView As List(Of Views.Setup.Attendance.DiscrepanyRule))

    ''' <summary>
    ''' Returns ExtraHoursRule view rows for one property, the shape that UpdateExtraHoursRules
    ''' accepts.
    ''' </summary>
    <OperationContract()>
    Function GetExtraHoursRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Attendance.ExtraHoursRule)

    ''' <summary>
    ''' Its argument is a List of ExtraHoursRule views; the parameter name DiscrepancyRulesView is
    ''' shared with UpdateDiscrepancyRules, but the type decides what is sent.
    ''' </summary>
    <OperationContract()>
    Sub UpdateExtraHoursRules(ByVal DiscrepancyRulesView As List(Of Views.Setup.Attendance.ExtraHoursRule))

    ''' <summary>
    ''' Returns WeekDay items from the SystemViews namespace rather than entities, the same type
    ''' UpdatePropertyWeekendDays takes back.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyWeekendDaysView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Entities.Extensions.SystemViews.WeekDay)

    ''' <summary>
    ''' Takes the keys separately from the WeekDay list, so the rows themselves need not carry the
    ''' cluster and property. The type is spelled out with its full Raldano.Bayan path here and with
    ''' the shorter Entities path in the read above; both name the same type.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePropertyWeekendDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WeekendDaysView As List(Of Raldano.Bayan.Entities.Extensions.SystemViews.WeekDay))

    ''' <summary>
    ''' Shifts use the TKShift entity type, written as Entities.TKShift throughout this group.
    ''' </summary>
    <OperationContract()>
    Function GetShifts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.TKShift)

    ''' <summary>
    ''' Reads one TKShift by a String ShiftCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShiftCode As String) As Entities.TKShift

    ''' <summary>
    ''' Takes a TKShift entity instead of keys, so a caller can pass a shift it has already loaded
    ''' and get ShiftPeriod view rows for it.
    ''' </summary>
    <OperationContract()>
    Function GetShiftPeriods(ByVal Shift As Entities.TKShift) As List(Of Views.Setup.Attendance.ShiftPeriod)

    ''' <summary>
    ''' Takes a TKShift ByVal, so the service's copy after insert is not returned.
    ''' </summary>
    <OperationContract>
    Sub InsertShift(ByVal Shift As Entities.TKShift)

    ''' <summary>
    ''' Update counterpart of InsertShift with the same entity shape.
    ''' </summary>
    <OperationContract>
    Sub UpdateShift(ByVal Shift As Entities.TKShift)

    ''' <summary>
    ''' Deletes by key, the same key GetShift reads by.
    ''' </summary>
    <OperationContract>
    Sub DeleteShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShiftCode As String)

    ''' <summary>
    ''' Vacation types are keyed by a String VacationTypeCode; the reads below all return
    ''' VacationType queries with different selections.
    ''' </summary>
    <OperationContract()>
    Function GetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)

    ''' <summary>
    ''' Same keys and element type as GetVacationTypes; the selection is decided by the
    ''' implementation.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyAutoCreditVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)

    ''' <summary>
    ''' Returns a VacationType query like the other variants in this group, taking only the cluster
    ''' and property.
    ''' </summary>
    <OperationContract()>
    Function GetUsedVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)

    ''' <summary>
    ''' Another VacationType query over the same two keys.
    ''' </summary>
    <OperationContract()>
    Function GetUsedInAttendanceSheetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)

    ''' <summary>
    ''' Reads one VacationType by the three-part key used by DeleteVacationType and by the
    ''' entitlement reads below.
    ''' </summary>
    <OperationContract()>
    Function GetVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As VacationType

    ''' <summary>
    ''' The WorkFlowF spelling is part of the wire name, so clients must use it as declared.
    ''' </summary>
    <OperationContract()>
    Function GetUsedInWorkFlowFVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)

    ''' <summary>
    ''' Returns VacationEntitlementRule view rows for one vacation type; the extra entitlement read
    ''' below returns rows of the same type.
    ''' </summary>
    <OperationContract()>
    Function GetVacationEntitlementRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As List(Of Views.Setup.Attendance.VacationEntitlementRule)

    ''' <summary>
    ''' Uses the same VacationEntitlementRule view type as the read above, so the two lists are told
    ''' apart only by which operation produced them.
    ''' </summary>
    <OperationContract()>
    Function GetVacationExtraEntitlementRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As List(Of Views.Setup.Attendance.VacationEntitlementRule)

    ''' <summary>
    ''' Adds a String GenderCode filter; the system view GetGenders returns the Gender records a
    ''' caller can choose it from.
    ''' </summary>
    <OperationContract()>
    Function GetUsedVacationTypesByGender(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GenderCode As String) As IQueryable(Of VacationType)

    ''' <summary>
    ''' Saves a vacation type together with two lists of entitlement rules in one call, matching the
    ''' two lists read by GetVacationEntitlementRulesView and GetVacationExtraEntitlementRulesView.
    ''' The single-argument InsertVacationType2 in the legacy region sends the entity alone.
    ''' </summary>
    <OperationContract>
    Sub InsertVacationType(ByVal VacationType As VacationType,
                           ByVal VacationEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule),
                           ByVal VacationExtraEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule))

    ''' <summary>
    ''' Same three-part payload as InsertVacationType; the legacy UpdateVacationType2 sends only the
    ''' entity.
    ''' </summary>
    <OperationContract>
    Sub UpdateVacationType(ByVal VacationType As VacationType,
                           ByVal VacationEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule),
                           ByVal VacationExtraEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule))

    ''' <summary>
    ''' Deletes by key; the entitlement lists are not passed here.
    ''' </summary>
    <OperationContract()>
    Sub DeleteVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String)

    ''' <summary>
    ''' Public holidays are keyed by their StartDate rather than a code, within the cluster and
    ''' property.
    ''' </summary>
    <OperationContract()>
    Function GetPublicHolidays(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PublicHoliday)

    ''' <summary>
    ''' The third key is a Date, so two holidays in one property cannot share a StartDate under this
    ''' lookup.
    ''' </summary>
    <OperationContract()>
    Function GetPublicHoliday(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date) As PublicHoliday

    ''' <summary>
    ''' Returns holidays between StartDate and EndDate as a query; the Hoildays spelling is part of
    ''' the wire name.
    ''' </summary>
    <OperationContract>
    Function GetPublicHoildaysOnPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of PublicHoliday)

    ''' <summary>
    ''' Takes the whole PublicHoliday entity ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertPublicHoliday(ByVal PublicHoliday As PublicHoliday)

    ''' <summary>
    ''' Update counterpart of InsertPublicHoliday.
    ''' </summary>
    <OperationContract>
    Sub UpdatePublicHoliday(ByVal PublicHoliday As PublicHoliday)

    ''' <summary>
    ''' Deletes by the Date key, so the caller passes the holiday's StartDate rather than the
    ''' entity.
    ''' </summary>
    <OperationContract()>
    Sub DeletePublicHoliday(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date)

#End Region

#Region "Allowances"

    ''' <summary>
    ''' Allowances are keyed by a String AllowanceCode; this overload returns every Allowance for
    ''' the property.
    ''' </summary>
    <OperationContract()>
    Function GetAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance)

    ''' <summary>
    ''' Overloads GetAllowances with an AllowanceTypes filter and is exposed as GetAllowances2,
    ''' since WCF cannot expose two operations named GetAllowances. A proxy offers GetAllowances and
    ''' GetAllowances2 as separate calls.
    ''' </summary>
    <OperationContract(Name:="GetAllowances2")>
    Function GetAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceType As Constants.AllowanceTypes) As IQueryable(Of Allowance)

    ''' <summary>
    ''' Returns MainDetails view rows, the same shape InsertAllowanceMainDetails and the update
    ''' below take as input.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.MainDetails)

    ''' <summary>
    ''' Reads one Allowance by the three-part key used by DeleteAllowance.
    ''' </summary>
    <OperationContract()>
    Function GetAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String) As Allowance

    ''' <summary>
    ''' Returns VacationAffectingAllowance rows for one allowance; the writes below take
    ''' AllowanceVacationType entities for that relation instead.
    ''' </summary>
    <OperationContract()>
    Function GetVacationsAffectingAllowanceView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String) As List(Of Views.Setup.Benefits.Allowance.VacationAffectingAllowance)

    ''' <summary>
    ''' Writes the allowance's main details view together with its AllowanceVacationType list in one
    ''' call, so both parts arrive at the service in the same request.
    ''' </summary>
    <OperationContract()>
    Sub InsertAllowanceMainDetails(ByVal AllowanceMainDetailsView As Views.Setup.Benefits.Allowance.MainDetails, ByVal AllowanceVacationTypes As List(Of AllowanceVacationType))

    ''' <summary>
    ''' Same two-part payload as InsertAllowanceMainDetails. The name promises a delete of allowance
    ''' transactions as well; what is actually removed is up to the implementation.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAllowanceMainDetailsAndDeleteAllowanceTransactions(ByVal AllowanceMainDetailsView As Views.Setup.Benefits.Allowance.MainDetails, ByVal AllowanceVacationTypes As List(Of AllowanceVacationType))

    ''' <summary>
    ''' Deletes by the three-part allowance key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String)

    ''' <summary>
    ''' A Sub with no ByRef parameter, so the only result it can hand a WCF client is a normal
    ''' completion or a fault. The deduction counterpart ValidateDeductionRecurringChange carries no
    ''' OperationContract, so only this one is reachable by clients.
    ''' </summary>
    <OperationContract()>
    Sub ValidateAllowanceRecurringChange(ByVal Allowance As Allowance)

    ''' <summary>
    ''' Property allowances are identified by an Integer RuleNumber within the cluster and property,
    ''' not by a code.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PropertyAllowance)

    ''' <summary>
    ''' Reads one PropertyAllowance by RuleNumber; the excluded and included employee reads below
    ''' use the same key.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As PropertyAllowance

    ''' <summary>
    ''' Returns Payroll.Sheets.BasicDetails rows for one rule, the same row type
    ''' UpdatePropertyAllowanceExclusions takes.
    ''' </summary>
    <OperationContract>
    Function GetPropertyAllowanceExcludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As List(Of Payroll.Sheets.BasicDetails)

    ''' <summary>
    ''' Same key and row type as the excluded read, so a caller can move rows between the two lists
    ''' and send the excluded list back unchanged in type.
    ''' </summary>
    <OperationContract>
    Function GetPropertyAllowanceIncludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As List(Of Payroll.Sheets.BasicDetails)

    ''' <summary>
    ''' Takes the whole PropertyAllowance entity ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertPropertyAllowance(ByVal PropertyAllowance As PropertyAllowance)

    ''' <summary>
    ''' Update counterpart of InsertPropertyAllowance.
    ''' </summary>
    <OperationContract>
    Sub UpdatePropertyAllowance(ByVal PropertyAllowance As PropertyAllowance)

    ''' <summary>
    ''' Deletes by RuleNumber within the cluster and property.
    ''' </summary>
    <OperationContract>
    Sub DeletePropertyAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer)

    ''' <summary>
    ''' Receives the full excluded list for one rule; the rule is named by the three keys passed
    ''' beside it rather than by the rows.
    ''' </summary>
    <OperationContract>
    Sub UpdatePropertyAllowanceExclusions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal ExcludedEmployeesView As List(Of Payroll.Sheets.BasicDetails))

    ''' <summary>
    ''' Returns PropertySignificantAllowance view rows; single records are keyed by a String
    ''' AllowanceKey rather than an AllowanceCode.
    ''' </summary>
    <OperationContract()>
    Function GetPropertySignificantAllowancesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.PropertySignificantAllowance)

    ''' <summary>
    ''' The third key is AllowanceKey, matching GetSignificantAllowance in the system views region,
    ''' which reads the cluster-level record by the same key.
    ''' </summary>
    <OperationContract()>
    Function GetPropertySignificantAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceKey As String) As PropertySignificantAllowance

    ''' <summary>
    ''' Takes the whole list of significant allowance view rows and no separate keys.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePropertySignificantAllowance(ByVal PropertySignificantAllowances As List(Of Views.Setup.Benefits.Allowance.PropertySignificantAllowance))

    ''' <summary>
    ''' Returns one BonusSalarySetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetBonusSalarySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As BonusSalarySetup

    ''' <summary>
    ''' The only write for bonus salary setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBonusSalarySetup(ByVal BonusSalarySetup As BonusSalarySetup)

    ''' <summary>
    ''' Bonus salary rules are keyed by an Integer RuleNumber within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetBonusSalaryRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BonusSalaryRule)

    ''' <summary>
    ''' Reads one BonusSalaryRule by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetBonusSalaryRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As BonusSalaryRule

    ''' <summary>
    ''' Returns an Integer rule number for a new rule, to be placed on the entity before
    ''' InsertBonusSalaryRule is called.
    ''' </summary>
    <OperationContract()>
    Function GetNewBonusSalaryRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the whole rule, so the caller sets its RuleNumber, for example from
    ''' GetNewBonusSalaryRuleNumber.
    ''' </summary>
    <OperationContract>
    Sub InsertBonusSalaryRule(ByVal BonusSalaryRule As BonusSalaryRule)

    ''' <summary>
    ''' Takes OriginalRuleNumber beside the entity, so the entity's own RuleNumber and the number
    ''' passed separately can differ; for example a rule read as number 3 can be sent with
    ''' RuleNumber 5 and OriginalRuleNumber 3.
    ''' </summary>
    <OperationContract>
    Sub UpdateBonusSalaryRule(ByVal BonusSalaryRule As BonusSalaryRule, ByVal OriginalRuleNumber As Integer)

    ''' <summary>
    ''' Deletes by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBonusSalaryRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer)

    ''' <summary>
    ''' Returns one IndemnitySetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetIndemnitySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IndemnitySetup

    ''' <summary>
    ''' The only write for indemnity setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateIndemnitySetup(ByVal IndemnitySetup As IndemnitySetup)

    ''' <summary>
    ''' Indemnity rules follow the same Integer RuleNumber pattern as bonus salary rules.
    ''' </summary>
    <OperationContract()>
    Function GetIndemnityRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IndemnityRule)

    ''' <summary>
    ''' Reads one IndemnityRule by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIndemnityRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IndemnityRule

    ''' <summary>
    ''' Returns an Integer rule number for a new indemnity rule, paired with InsertIndemnityRule.
    ''' </summary>
    <OperationContract()>
    Function GetNewIndemnityRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the whole IndemnityRule ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertIndemnityRule(ByVal IndemnityRule As IndemnityRule)

    ''' <summary>
    ''' OriginalRuleNumber is passed apart from the entity, so the entity's RuleNumber may hold a
    ''' different value from the one it was read under.
    ''' </summary>
    <OperationContract>
    Sub UpdateIndemnityRule(ByVal IndemnityRule As IndemnityRule, ByVal OriginalRuleNumber As Integer)

    ''' <summary>
    ''' Deletes by RuleNumber within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Sub DeleteIndemnityRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer)

    ''' <summary>
    ''' Returns IndemnityDetails view rows per allowance; the update below takes one such row at a
    ''' time.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesIndemnityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.IndemnityDetails)

    ''' <summary>
    ''' Takes a single IndemnityDetails row plus a Commit flag, so a caller saving several rows
    ''' calls it once per row.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAllowanceIndemnityDetails(ByVal AllowanceIndemnityDetailsView As Views.Setup.Benefits.Allowance.IndemnityDetails, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns one MedicalInsuranceSetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetMedicalInsuranceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MedicalInsuranceSetup

    ''' <summary>
    ''' The only write for medical insurance setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMedicalInsuranceSetup(ByVal MedicalInsuranceSetup As MedicalInsuranceSetup)

    ''' <summary>
    ''' Medical insurance classes use the MIClass entity and a String ClassCode key.
    ''' </summary>
    <OperationContract()>
    Function GetMedicalInsuranceClasses(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of MIClass)

    ''' <summary>
    ''' Reads one MIClass; the age, dependant and exception reads below take the same three-part
    ''' key.
    ''' </summary>
    <OperationContract()>
    Function GetMedicalInsuranceClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As MIClass

    ''' <summary>
    ''' The parameter is named MedicalInsurance but carries an MIClass entity.
    ''' </summary>
    <OperationContract>
    Sub InsertMedicalInsuranceClass(ByVal MedicalInsurance As MIClass)

    ''' <summary>
    ''' Update counterpart of InsertMedicalInsuranceClass with the same entity shape.
    ''' </summary>
    <OperationContract>
    Sub UpdateMedicalInsuranceClass(ByVal MedicalInsurance As MIClass)

    ''' <summary>
    ''' The class key is named MIClassCode here and ClassCode in the reads; both are plain Strings
    ''' in the same position.
    ''' </summary>
    <OperationContract()>
    Sub DeleteMedicalInsuranceClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal MIClassCode As String)

    ''' <summary>
    ''' Returns MIClassAge records for one class as a query.
    ''' </summary>
    <OperationContract()>
    Function GetMedicalInsuranceClassAges(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As IQueryable(Of MIClassAge)

    ''' <summary>
    ''' Returns MIClassDependant records for one class as a query, under the same key as the ages
    ''' read.
    ''' </summary>
    <OperationContract()>
    Function GetMedicalInsuranceClassDependants(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As IQueryable(Of MIClassDependant)

    ''' <summary>
    ''' Returns MIClassException records for one class as a query, under the same key as the ages
    ''' read.
    ''' </summary>
    <OperationContract()>
    Function GetMedicalInsuranceClassExceptions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As IQueryable(Of MIClassException)

    ''' <summary>
    ''' Returns one OvertimeSetup per cluster and property.
    ''' </summary>
    <OperationContract>
    Function GetOvertimeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As OvertimeSetup

    ''' <summary>
    ''' The only write for overtime setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateOvertimeSetup(ByVal OvertimeSetup As OvertimeSetup)

    ''' <summary>
    ''' Overtime types are keyed by a String OvertimeTypeCode.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of OvertimeType)

    ''' <summary>
    ''' Reads one OvertimeType by the three-part key that UpdateOvertimeType also takes.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeTypeCode As String) As OvertimeType

    ''' <summary>
    ''' Updates by key plus a Decimal rate rather than by entity, so no other field of the overtime
    ''' type travels in this call.
    ''' </summary>
    <OperationContract()>
    Sub UpdateOvertimeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal)

    ''' <summary>
    ''' Returns OvertimeDetails view rows per allowance; the Ovetime spelling is part of the wire
    ''' name.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesOvetimeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.OvertimeDetails)

    ''' <summary>
    ''' Takes one OvertimeDetails row plus a Commit flag, matching UpdateAllowanceIndemnityDetails
    ''' in shape.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAllowanceOvertimeDetails(ByVal AllowanceOvertimeDetailsView As Views.Setup.Benefits.Allowance.OvertimeDetails, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns one ServiceChargeSetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetServiceChargeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ServiceChargeSetup

    ''' <summary>
    ''' The only write for service charge setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateServiceChargeSetup(ByVal ServiceChargeSetup As ServiceChargeSetup)

    ''' <summary>
    ''' Service charge point rules use the SCPointRule entity and are keyed by a Decimal
    ''' StartBasicSalary rather than a number or code.
    ''' </summary>
    <OperationContract()>
    Function GetServiceChargePointRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SCPointRule)

    ''' <summary>
    ''' The third key is a Decimal amount, so a lookup must pass the exact StartBasicSalary the rule
    ''' was stored with; 1500 and 1500.5 are different keys.
    ''' </summary>
    <OperationContract()>
    Function GetServiceChargePointRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartBasicSalary As Decimal) As SCPointRule

    ''' <summary>
    ''' Returns a Decimal rather than an Integer because rules here are keyed by StartBasicSalary;
    ''' the value is meant for a new rule before InsertServiceChargePointRule.
    ''' </summary>
    <OperationContract()>
    Function GetNewServiceChargeRuleStartBasicSalary(ByVal ClusterCode As String, ByVal PropertyCode As String) As Decimal

    ''' <summary>
    ''' Takes the whole SCPointRule ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertServiceChargePointRule(ByVal ServiceChargePointRule As SCPointRule)

    ''' <summary>
    ''' Takes only the entity, with no original key beside it, unlike the bonus and indemnity rule
    ''' updates.
    ''' </summary>
    <OperationContract>
    Sub UpdateServiceChargePointRule(ByVal ServiceChargePointRule As SCPointRule)

    ''' <summary>
    ''' Deletes by the Decimal StartBasicSalary key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteServiceChargePointRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartBasicSalary As Decimal)

    ''' <summary>
    ''' Returns one SocialSecuritySetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetSocialSecuritySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As SocialSecuritySetup

    ''' <summary>
    ''' The only write for social security setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateSocialSecuritySetup(ByVal SocialSecuritySetup As SocialSecuritySetup)

    ''' <summary>
    ''' Returns SocialSecurityDetails view rows per allowance; the update below takes one row at a
    ''' time.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesSocialSecurityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.SocialSecurityDetails)

    ''' <summary>
    ''' One SocialSecurityDetails row plus Commit, the same shape as the indemnity and overtime
    ''' detail updates.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAllowanceSocialSecurityDetails(ByVal AllowanceSocialSecurityDetailsView As Views.Setup.Benefits.Allowance.SocialSecurityDetails, ByVal Commit As Boolean)

    ''' <summary>
    ''' Share types use the SSShareType entity and a String ShareTypeCode key.
    ''' </summary>
    <OperationContract()>
    Function GetSocialSecurityShareTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SSShareType)

    ''' <summary>
    ''' Reads one SSShareType by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetSocialSecurityShareType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShareTypeCode As String) As SSShareType

    ''' <summary>
    ''' Takes the whole SSShareType ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertSocialSecurityShareType(ByVal SocialSecurityShareType As SSShareType)

    ''' <summary>
    ''' Update counterpart of InsertSocialSecurityShareType.
    ''' </summary>
    <OperationContract>
    Sub UpdateSocialSecurityShareType(ByVal SocialSecurityShareType As SSShareType)

    ''' <summary>
    ''' Deletes by ShareTypeCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSocialSecurityShareType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShareTypeCode As String)

    ''' <summary>
    ''' Share rules use the SSShareRule entity and an Integer RuleNumber key.
    ''' </summary>
    <OperationContract()>
    Function GetSocialSecurityShareRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SSShareRule)

    ''' <summary>
    ''' Reads one SSShareRule by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetSocialSecurityShareRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As SSShareRule

    ''' <summary>
    ''' Returns an Integer rule number for a new share rule.
    ''' </summary>
    <OperationContract()>
    Function GetNewSocialSecurityShareRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the whole SSShareRule ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertSocialSecurityShareRule(ByVal SocialSecurityShareRule As SSShareRule)

    ''' <summary>
    ''' Passes OriginalRuleNumber beside the entity, the same pattern as the bonus salary and
    ''' indemnity rule updates.
    ''' </summary>
    <OperationContract>
    Sub UpdateSocialSecurityShareRule(ByVal SocialSecurityShareRule As SSShareRule, ByVal OriginalRuleNumber As Integer)

    ''' <summary>
    ''' Deletes by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSocialSecurityShareRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer)

    ''' <summary>
    ''' Exemptions are keyed by an Integer RuleNumber within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetSocialSecurityExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SocialSecurityExemption)

    ''' <summary>
    ''' Reads one SocialSecurityExemption by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetSocialSecurityExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As SocialSecurityExemption

    ''' <summary>
    ''' The Securityl spelling is part of the wire name, so clients must use it as declared.
    ''' </summary>
    <OperationContract()>
    Function GetNewSocialSecuritylExemptionRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the whole exemption ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertSocialSecurityExemption(ByVal SocialSecurityExemption As SocialSecurityExemption)

    ''' <summary>
    ''' Passes OriginalRuleNumber beside the entity, so the stored rule number and the entity's new
    ''' one can differ.
    ''' </summary>
    <OperationContract>
    Sub UpdateSocialSecurityExemption(ByVal SocialSecurityExemption As SocialSecurityExemption, ByVal OriginalRuleNumber As Integer)

    ''' <summary>
    ''' Deletes by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSocialSecurityExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer)

    ''' <summary>
    ''' Returns one TicketSetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetTicketSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As TicketSetup

    ''' <summary>
    ''' The only write for ticket setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateTicketSetup(ByVal TicketSetup As TicketSetup)

    ''' <summary>
    ''' Age groups are keyed by a String AgeGroupCode; there is no insert or delete for them in this
    ''' contract.
    ''' </summary>
    <OperationContract()>
    Function GetAgeGroups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AgeGroup)

    ''' <summary>
    ''' Reads one AgeGroup by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetAgeGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AgeGroupCode As String) As AgeGroup

    ''' <summary>
    ''' Updates by key plus a Decimal AgeLimit; UpdateAgeGroup2 in the Batch region takes a whole
    ''' AgeGroup entity instead.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAgeGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AgeGroupCode As String, ByVal AgeLimit As Decimal)

    ''' <summary>
    ''' Ticket sectors are keyed by a String SectorCode.
    ''' </summary>
    <OperationContract()>
    Function GetTicketSectors(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TicketSector)

    ''' <summary>
    ''' Reads one TicketSector by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetTicketSector(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String) As TicketSector

    ''' <summary>
    ''' Takes the whole TicketSector ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertTicketSector(ByVal TicketSector As TicketSector)

    ''' <summary>
    ''' Update counterpart of InsertTicketSector.
    ''' </summary>
    <OperationContract>
    Sub UpdateTicketSector(ByVal TicketSector As TicketSector)

    ''' <summary>
    ''' Deletes by SectorCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteTicketSector(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String)

    ''' <summary>
    ''' Ticket classes are keyed by a String ClassCode.
    ''' </summary>
    <OperationContract()>
    Function GetTicketClasses(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TicketClass)

    ''' <summary>
    ''' Reads one TicketClass by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetTicketClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As TicketClass

    ''' <summary>
    ''' Takes the whole TicketClass ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertTicketClass(ByVal TicketClass As TicketClass)

    ''' <summary>
    ''' Update counterpart of InsertTicketClass.
    ''' </summary>
    <OperationContract>
    Sub UpdateTicketClass(ByVal TicketClass As TicketClass)

    ''' <summary>
    ''' Deletes by ClassCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteTicketClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String)

    ''' <summary>
    ''' Ticket costs are keyed by five parts: cluster, property, sector, class and age group.
    ''' </summary>
    <OperationContract()>
    Function GetTicketCosts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TicketCost)

    ''' <summary>
    ''' The five keys tie a cost to one TicketSector, one TicketClass and one AgeGroup, all read by
    ''' the operations above.
    ''' </summary>
    <OperationContract()>
    Function GetTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String) As TicketCost

    ''' <summary>
    ''' Inserts from the five keys and a Decimal Cost rather than from an entity, and carries a
    ''' Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String, ByVal Cost As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Cost is a nullable Decimal here while the insert takes a plain Decimal, so an update can
    ''' send Nothing for it. OriginalSectorCode sits beside SectorCode, so the sector part of the
    ''' key can be sent with a different value from the one the cost was stored under.
    ''' </summary>
    <OperationContract()>
    Sub UpdateTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String, ByVal Cost As Decimal?, ByVal OriginalSectorCode As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by the five-part key with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns one MealSetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetMealSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MealSetup

    ''' <summary>
    ''' The only write for meal setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMealSetup(ByVal MealSetup As MealSetup)

    ''' <summary>
    ''' Funds are keyed by a String FundCode.
    ''' </summary>
    <OperationContract()>
    Function GetFunds(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Fund)

    ''' <summary>
    ''' Reads one Fund by the three-part key shared with the views below.
    ''' </summary>
    <OperationContract()>
    Function GetFund(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As Fund

    ''' <summary>
    ''' Returns FundEmployeeType view rows for one fund.
    ''' </summary>
    <OperationContract>
    Function GetFundEmployeeTypesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As List(Of Views.Setup.Benefits.Fund.FundEmployeeType)

    ''' <summary>
    ''' Returns Payroll.Sheets.BasicDetails rows, the same row type as the property allowance
    ''' exclusion reads, and the type UpdateFundExclusions takes back.
    ''' </summary>
    <OperationContract()>
    Function GetFundExcludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As List(Of Payroll.Sheets.BasicDetails)

    ''' <summary>
    ''' Same key and row type as the excluded read.
    ''' </summary>
    <OperationContract()>
    Function GetFundIncludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As List(Of Payroll.Sheets.BasicDetails)

    ''' <summary>
    ''' Takes the whole Fund ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertFund(ByVal Fund As Fund)

    ''' <summary>
    ''' Update counterpart of InsertFund.
    ''' </summary>
    <OperationContract>
    Sub UpdateFund(ByVal Fund As Fund)

    ''' <summary>
    ''' Deletes by FundCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteFund(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String)

    ''' <summary>
    ''' Receives the whole exclusion list for one fund, with the fund named by the keys beside it,
    ''' mirroring UpdatePropertyAllowanceExclusions.
    ''' </summary>
    <OperationContract()>
    Sub UpdateFundExclusions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String, ByVal FundExclusions As List(Of Payroll.Sheets.BasicDetails))

    ''' <summary>
    ''' Loan types are keyed by an Integer LoanTypeID rather than a code.
    ''' </summary>
    <OperationContract()>
    Function GetLoanTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of LoanType)

    ''' <summary>
    ''' Reads one LoanType by the Integer key.
    ''' </summary>
    <OperationContract()>
    Function GetLoanType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanTypeID As Integer) As LoanType

    ''' <summary>
    ''' Takes the whole LoanType ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertLoanType(ByVal LoanType As LoanType)

    ''' <summary>
    ''' Update counterpart of InsertLoanType.
    ''' </summary>
    <OperationContract>
    Sub UpdateLoanType(ByVal LoanType As LoanType)

    ''' <summary>
    ''' Deletes by LoanTypeID within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Sub DeleteLoanType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanTypeID As Integer)

#End Region

#Region "Deductions"

    ''' <summary>
    ''' Deductions are keyed by a String DeductionCode, mirroring the allowance group.
    ''' </summary>
    <OperationContract()>
    Function GetDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Deduction)

    ''' <summary>
    ''' Reads one Deduction by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionCode As String) As Deduction

    ''' <summary>
    ''' Takes the whole Deduction ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertDeduction(ByVal Deduction As Deduction)

    ''' <summary>
    ''' Update counterpart of InsertDeduction.
    ''' </summary>
    <OperationContract()>
    Sub UpdateDeduction(ByVal Deduction As Deduction)

    ''' <summary>
    ''' Deletes by DeductionCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionCode As String)

    ''' <summary>
    ''' Has no OperationContract, so it is left out of the WCF contract and clients cannot call it,
    ''' unlike ValidateAllowanceRecurringChange. Implementing classes must still provide it.
    ''' </summary>
    Sub ValidateDeductionRecurringChange(ByVal Deduction As Deduction)

    ''' <summary>
    ''' Property deductions are keyed by an Integer RuleNumber, like property allowances.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PropertyDeduction)

    ''' <summary>
    ''' Reads one PropertyDeduction by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As PropertyDeduction

    ''' <summary>
    ''' Takes the whole PropertyDeduction ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertPropertyDeduction(ByVal PropertyDeduction As PropertyDeduction)

    ''' <summary>
    ''' The parameter is named PropertyAllowance but its type is PropertyDeduction, and the type
    ''' decides what is sent.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePropertyDeduction(ByVal PropertyAllowance As PropertyDeduction)

    ''' <summary>
    ''' Deletes by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeletePropertyDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer)

    ''' <summary>
    ''' Returns PropertySignificantDeduction view rows; single records are keyed by a String
    ''' DeductionKey.
    ''' </summary>
    <OperationContract()>
    Function GetPropertySignificantDeductionsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Deductions.Deduction.PropertySignificantDeduction)

    ''' <summary>
    ''' Reads one record by DeductionKey, the same key GetSignificantDeduction in the system views
    ''' region uses at cluster level.
    ''' </summary>
    <OperationContract()>
    Function GetPropertySignificantDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionKey As String) As PropertySignificantDeduction

    ''' <summary>
    ''' Takes the whole list of significant deduction rows in one call.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePropertySignificantDeduction(ByVal PropertySignificantDeductions As List(Of Views.Setup.Deductions.Deduction.PropertySignificantDeduction))

    ''' <summary>
    ''' Returns one IncomeTaxSetup per cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IncomeTaxSetup

    ''' <summary>
    ''' The only write for income tax setup in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdateIncomeTaxSetup(ByVal IncomeTaxSetup As IncomeTaxSetup)

    ''' <summary>
    ''' Income tax slices are keyed by an Integer SliceNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxSlices(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSlice)

    ''' <summary>
    ''' Reads one IncomeTaxSlice by SliceNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxSlice(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SliceNumber As Integer) As IncomeTaxSlice

    ''' <summary>
    ''' Takes the whole slice ByVal; there is no helper here that returns a new slice number.
    ''' </summary>
    <OperationContract()>
    Sub InsertIncomeTaxSlice(ByVal IncomeTaxSlice As IncomeTaxSlice)

    ''' <summary>
    ''' Takes only the entity, with no original slice number beside it.
    ''' </summary>
    <OperationContract()>
    Sub UpdateIncomeTaxSlice(ByVal IncomeTaxSlice As IncomeTaxSlice)

    ''' <summary>
    ''' Deletes by SliceNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteIncomeTaxSlice(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SliceNumber As Integer)

    ''' <summary>
    ''' Returns IncomeTaxDetails view rows per allowance, kept in the Benefits.Allowance views
    ''' namespace with the other per-allowance detail views.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesIncomeTaxDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.IncomeTaxDetails)

    ''' <summary>
    ''' Takes one IncomeTaxDetails row plus Commit, like the other per-allowance detail updates.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAllowanceIncomeTaxView(ByVal AllowanceIncomeTaxDetailsView As Views.Setup.Benefits.Allowance.IncomeTaxDetails, ByVal Commit As Boolean)

    ''' <summary>
    ''' ClusterCode has no ByVal keyword in this group; Visual Basic still passes it by value.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxPersonalExemptions(ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxPersonalExemption)

    ''' <summary>
    ''' Reads one IncomeTaxPersonalExemption by an Integer RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxPersonalExemption(ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IncomeTaxPersonalExemption

    ''' <summary>
    ''' The Peronal spelling is part of the wire name, so clients must use it as declared.
    ''' </summary>
    <OperationContract>
    Function GetNewIncomeTaxPeronalExemptionRuleNumber(ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Unlike most inserts in this contract, this one carries a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertIncomeTaxPersonalExemption(ByVal IncomeTaxPersonalExemption As IncomeTaxPersonalExemption, ByVal Commit As Boolean)

    ''' <summary>
    ''' Passes both OriginalRuleNumber and Commit beside the entity.
    ''' </summary>
    <OperationContract>
    Sub UpdateIncomeTaxPersonalExemption(ByVal IncomeTaxPersonalExemption As IncomeTaxPersonalExemption, ByVal OriginalRuleNumber As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by RuleNumber with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteIncomeTaxPersonalExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Exemption types are scoped by ClusterCode alone, with no PropertyCode.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxExemptionTypes(ByVal ClusterCode As String) As IQueryable(Of IncomeTaxExemptionType)

    ''' <summary>
    ''' Reads one IncomeTaxExemptionType by an Integer ExemptionTypeID within the cluster.
    ''' </summary>
    <OperationContract>
    Function GetIncomeTaxExemptionType(ByVal ClusterCode As String, ByVal ExemptionTypeID As Integer) As IncomeTaxExemptionType

    ''' <summary>
    ''' Updates by key plus an Integer ExemptionOrder and a list of IncomeTaxExemptionEmployeeType
    ''' entities; no PropertyCode is passed, although the employee type read below takes one.
    ''' </summary>
    <OperationContract>
    Sub UpdateIncomeTaxExemptionType(ByVal ClusterCode As String, ByVal ExemptionTypeID As Integer, ByVal ExemptionOrder As Integer, ByVal IncomeTaxExcemptionEmployeeTypesList As List(Of IncomeTaxExemptionEmployeeType))

    ''' <summary>
    ''' Returns view rows from Views.Setup.Deductions.IncomeTax, a different type from the
    ''' IncomeTaxExemptionEmployeeType entities the update above accepts.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxExemptionEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ExemptionTypeID As Integer) As List(Of Views.Setup.Deductions.IncomeTax.IncomeTaxExemptionEmployeeType)

    ''' <summary>
    ''' Special exemptions are keyed by an Integer ExemptionID rather than a RuleNumber.
    ''' </summary>
    <OperationContract>
    Function GetIncomeTaxSpecialExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSpecialExemption)

    ''' <summary>
    ''' Reads one IncomeTaxSpecialExemption by ExemptionID.
    ''' </summary>
    <OperationContract>
    Function GetIncomeTaxSpecialExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ExemptionID As Integer) As IncomeTaxSpecialExemption

    ''' <summary>
    ''' Returns an Integer ID for a new special exemption.
    ''' </summary>
    <OperationContract()>
    Function GetNewIncomeTaxSpecialExemptionID(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the entity with a Commit flag.
    ''' </summary>
    <OperationContract>
    Sub InsertIncomeTaxSpecialExemption(ByVal IncomeTaxSpecialExemption As IncomeTaxSpecialExemption, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes only the entity and Commit, with no original ID, unlike the rule-numbered exemption
    ''' updates.
    ''' </summary>
    <OperationContract>
    Sub UpdateIncomeTaxSpecialExemption(ByVal IncomeTaxSpecialExemption As IncomeTaxSpecialExemption, ByVal Commit As Boolean)

    ''' <summary>
    ''' The Commit parameter has no ByVal keyword; Visual Basic still passes it by value.
    ''' </summary>
    <OperationContract()>
    Sub DeleteIncomeTaxSpecialExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ExemptionID As Integer, Commit As Boolean)

    ''' <summary>
    ''' Salary exemptions are keyed by an Integer RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxSalaryExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSalaryExemption)

    ''' <summary>
    ''' Reads one IncomeTaxSalaryExemption by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxSalaryExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IncomeTaxSalaryExemption

    ''' <summary>
    ''' Returns an Integer rule number for a new salary exemption.
    ''' </summary>
    <OperationContract>
    Function GetNewIncomeTaxSalaryExemptionRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the entity with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertIncomeTaxSalaryExemption(ByVal IncomeTaxSalaryExemption As IncomeTaxSalaryExemption, ByVal Commit As Boolean)

    ''' <summary>
    ''' Passes OriginalRuleNumber and Commit beside the entity.
    ''' </summary>
    <OperationContract>
    Sub UpdateIncomeTaxSalaryExemption(ByVal IncomeTaxSalaryExemption As IncomeTaxSalaryExemption, ByVal OriginalRuleNumber As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by RuleNumber with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteIncomeTaxSalaryExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Family exemptions are keyed by an Integer RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxFamilyExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxFamilyExemption)

    ''' <summary>
    ''' Reads one IncomeTaxFamilyExemption by RuleNumber.
    ''' </summary>
    <OperationContract()>
    Function GetIncomeTaxFamilyExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IncomeTaxFamilyExemption

    ''' <summary>
    ''' The lowercase tax in Incometax is part of the wire name, so clients must match it exactly.
    ''' </summary>
    <OperationContract>
    Function GetNewIncometaxFamilyExemptionRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Returns Allowance entities rather than a view, for use with family exemptions.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesForIncometaxFamilyExemption(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance)

    ''' <summary>
    ''' Takes the entity with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertIncomeTaxFamilyExemption(ByVal IncomeTaxFamilyExemption As IncomeTaxFamilyExemption, ByVal Commit As Boolean)

    ''' <summary>
    ''' Passes OriginalRuleNumber and Commit beside the entity.
    ''' </summary>
    <OperationContract>
    Sub UpdateIncomeTaxFamilyExemption(ByVal IncomeTaxFamilyExemption As IncomeTaxFamilyExemption, ByVal OriginalRuleNumber As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by RuleNumber with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteIncomeTaxFamilyExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal Commit As Boolean)

#End Region

#End Region

#Region "HR"

#Region "Warnings"

    ''' <summary>
    ''' Warning types are keyed by a String WarningTypeCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetWarningTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WarningType)

    ''' <summary>
    ''' Reads one WarningType by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetWarningType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningTypeCode As String) As WarningType

    ''' <summary>
    ''' Takes the whole WarningType ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertWarningType(ByVal WarningType As WarningType)

    ''' <summary>
    ''' Update counterpart of InsertWarningType.
    ''' </summary>
    <OperationContract()>
    Sub UpdateWarningType(ByVal WarningType As WarningType)

    ''' <summary>
    ''' Deletes by WarningTypeCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteWarningType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningTypeCode As String)

    ''' <summary>
    ''' Warning reasons are keyed by a String WarningReasonCode, separate from warning types.
    ''' </summary>
    <OperationContract()>
    Function GetWarningReasons(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WarningReason)

    ''' <summary>
    ''' Reads one WarningReason by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetWarningReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningReasonCode As String) As WarningReason

    ''' <summary>
    ''' Takes the whole WarningReason ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertWarningReason(ByVal WarningReason As WarningReason)

    ''' <summary>
    ''' Update counterpart of InsertWarningReason.
    ''' </summary>
    <OperationContract()>
    Sub UpdateWarningReason(ByVal WarningReason As WarningReason)

    ''' <summary>
    ''' Deletes by WarningReasonCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteWarningReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningReasonCode As String)

#End Region

#Region "Recognitions"

    ''' <summary>
    ''' Recognition reasons are keyed by a String RecognitionReasonCode.
    ''' </summary>
    <OperationContract()>
    Function GetRecognitionReasons(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of RecognitionReason)

    ''' <summary>
    ''' Reads one RecognitionReason by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetRecognitionReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RecognitionReasonCode As String) As RecognitionReason

    ''' <summary>
    ''' Takes the whole RecognitionReason ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertRecognitionReason(ByVal RecognitionReason As RecognitionReason)

    ''' <summary>
    ''' Update counterpart of InsertRecognitionReason.
    ''' </summary>
    <OperationContract()>
    Sub UpdateRecognitionReason(ByVal RecognitionReason As RecognitionReason)

    ''' <summary>
    ''' Deletes by RecognitionReasonCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteRecognitionReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RecognitionReasonCode As String)

#End Region

#Region "Religioun"

    ''' <summary>
    ''' Religions are scoped by ClusterCode alone, with no PropertyCode, like languages, degrees and
    ''' salutations below.
    ''' </summary>
    <OperationContract()>
    Function GetReligions(ByVal ClusterCode As String) As IQueryable(Of Religion)

    ''' <summary>
    ''' Reads one Religion by cluster and ReligionCode.
    ''' </summary>
    <OperationContract()>
    Function GetReligion(ByVal ClusterCode As String, ByVal ReligionCode As String) As Religion

    ''' <summary>
    ''' Takes the whole Religion ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertReligion(ByVal Religion As Religion)

    ''' <summary>
    ''' Update counterpart of InsertReligion.
    ''' </summary>
    <OperationContract()>
    Sub UpdateReligion(ByVal Religion As Religion)

    ''' <summary>
    ''' Deletes by the two-part cluster key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteReligion(ByVal ClusterCode As String, ByVal ReligionCode As String)

#End Region

#Region "Language"

    ''' <summary>
    ''' Languages are scoped by ClusterCode alone.
    ''' </summary>
    <OperationContract()>
    Function GetLanguages(ByVal ClusterCode As String) As IQueryable(Of Language)

    ''' <summary>
    ''' Reads one Language by cluster and LanguageCode.
    ''' </summary>
    <OperationContract()>
    Function GetLanguage(ByVal ClusterCode As String, ByVal LanguageCode As String) As Language

    ''' <summary>
    ''' Takes the whole Language ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertLanguage(ByVal Language As Language)

    ''' <summary>
    ''' Update counterpart of InsertLanguage.
    ''' </summary>
    <OperationContract()>
    Sub UpdateLanguage(ByVal Language As Language)

    ''' <summary>
    ''' Deletes by the two-part key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteLanguage(ByVal ClusterCode As String, ByVal LanguageCode As String)

#End Region

#Region "Degree"

    ''' <summary>
    ''' Degrees are scoped by ClusterCode alone.
    ''' </summary>
    <OperationContract()>
    Function GetDegrees(ByVal ClusterCode As String) As IQueryable(Of Degree)

    ''' <summary>
    ''' Reads one Degree by cluster and DegreeCode.
    ''' </summary>
    <OperationContract()>
    Function GetDegree(ByVal ClusterCode As String, ByVal DegreeCode As String) As Degree

    ''' <summary>
    ''' Takes the whole Degree ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertDegree(ByVal Degree As Degree)

    ''' <summary>
    ''' Update counterpart of InsertDegree.
    ''' </summary>
    <OperationContract()>
    Sub UpdateDegree(ByVal Degree As Degree)

    ''' <summary>
    ''' Deletes by the two-part key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteDegree(ByVal ClusterCode As String, ByVal DegreeCode As String)

#End Region

#Region "Salutation"

    ''' <summary>
    ''' Salutations are scoped by ClusterCode alone.
    ''' </summary>
    <OperationContract()>
    Function GetSalutations(ByVal ClusterCode As String) As IQueryable(Of Salutation)

    ''' <summary>
    ''' Reads one Salutation by cluster and SalutationCode.
    ''' </summary>
    <OperationContract()>
    Function GetSalutation(ByVal ClusterCode As String, ByVal SalutationCode As String) As Salutation

    ''' <summary>
    ''' Takes the whole Salutation ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertSalutation(ByVal Salutation As Salutation)

    ''' <summary>
    ''' Update counterpart of InsertSalutation.
    ''' </summary>
    <OperationContract()>
    Sub UpdateSalutation(ByVal Salutation As Salutation)

    ''' <summary>
    ''' Deletes by the two-part key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSalutation(ByVal ClusterCode As String, ByVal SalutationCode As String)

#End Region

#Region "Health State"

    ''' <summary>
    ''' Health states are scoped by cluster and property, unlike the cluster-only lists above.
    ''' </summary>
    <OperationContract()>
    Function GetHealthStates(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of HealthState)

    ''' <summary>
    ''' Reads one HealthState by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetHealthState(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HealthStateCode As String) As HealthState

    ''' <summary>
    ''' Takes the whole HealthState ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertHealthState(ByVal HealthState As HealthState)

    ''' <summary>
    ''' Update counterpart of InsertHealthState.
    ''' </summary>
    <OperationContract()>
    Sub UpdateHealthState(ByVal HealthState As HealthState)

    ''' <summary>
    ''' Deletes by HealthStateCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteHealthState(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HealthStateCode As String)

#End Region

#Region "Official Document Type"

    ''' <summary>
    ''' Official document types are keyed by an Integer code, not a String.
    ''' </summary>
    <OperationContract()>
    Function GetOfficialDocumentTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of OfficialDocumentType)

    ''' <summary>
    ''' The key parameter is spelled OfficialDocumnetTypeCode here and named DocumentTypeCode in the
    ''' delete; both are the same Integer key in the same position.
    ''' </summary>
    <OperationContract()>
    Function GetOfficialDocumentType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OfficialDocumnetTypeCode As Integer) As OfficialDocumentType

    ''' <summary>
    ''' Takes the whole OfficialDocumentType ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertOfficialDocumentType(ByVal OfficialDocumentType As OfficialDocumentType)

    ''' <summary>
    ''' Update counterpart of InsertOfficialDocumentType.
    ''' </summary>
    <OperationContract()>
    Sub UpdateOfficialDocumentType(ByVal OfficialDocumentType As OfficialDocumentType)

    ''' <summary>
    ''' Deletes by the Integer DocumentTypeCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteOfficialDocumentType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DocumentTypeCode As Integer)

#End Region

#Region "Hire Source"

    ''' <summary>
    ''' Hire sources are keyed by a String HireSourceCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetHireSources(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of HireSource)

    ''' <summary>
    ''' Reads one HireSource by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetHireSource(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HireSourceCode As String) As HireSource

    ''' <summary>
    ''' Takes the whole HireSource ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertHireSource(ByVal HireSource As HireSource)

    ''' <summary>
    ''' Update counterpart of InsertHireSource.
    ''' </summary>
    <OperationContract()>
    Sub UpdateHireSource(ByVal HireSource As HireSource)

    ''' <summary>
    ''' Deletes by HireSourceCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteHireSource(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HireSourceCode As String)

#End Region

#Region "Hire Point"

    ''' <summary>
    ''' Hire points are keyed by a String HirePointCode.
    ''' </summary>
    <OperationContract()>
    Function GetHirePoints(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of HirePoint)

    ''' <summary>
    ''' Reads one HirePoint by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetHirePoint(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HirePointCode As String) As HirePoint

    ''' <summary>
    ''' Takes the whole HirePoint ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertHirePoint(ByVal HirePoint As HirePoint)

    ''' <summary>
    ''' Update counterpart of InsertHirePoint.
    ''' </summary>
    <OperationContract()>
    Sub UpdateHirePoint(ByVal HirePoint As HirePoint)

    ''' <summary>
    ''' The key is named HirePointsCode here and HirePointCode in the read; both are Strings in the
    ''' same position.
    ''' </summary>
    <OperationContract()>
    Sub DeleteHirePoint(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HirePointsCode As String)

#End Region

#Region "Contract Type"

    ''' <summary>
    ''' Contract types are keyed by a String ContractCode.
    ''' </summary>
    <OperationContract()>
    Function GetContractTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of ContractType)

    ''' <summary>
    ''' Reads one ContractType by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetContractType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ContractCode As String) As ContractType

    ''' <summary>
    ''' Takes the whole ContractType ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertContractType(ByVal ContractType As ContractType)

    ''' <summary>
    ''' Update counterpart of InsertContractType.
    ''' </summary>
    <OperationContract()>
    Sub UpdateContractType(ByVal ContractType As ContractType)

    ''' <summary>
    ''' Deletes by ContractCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteContractType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ContractCode As String)

#End Region

#Region "Termination Reason"

    ''' <summary>
    ''' Termination reasons are keyed by a String TerminationReasonCode.
    ''' </summary>
    <OperationContract()>
    Function GetTerminationReasons(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TerminationReason)

    ''' <summary>
    ''' Reads one TerminationReason by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetTerminationReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TerminationReasonCode As String) As TerminationReason

    ''' <summary>
    ''' Takes the whole TerminationReason ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertTerminationReason(ByVal TerminationReason As TerminationReason)

    ''' <summary>
    ''' Update counterpart of InsertTerminationReason.
    ''' </summary>
    <OperationContract()>
    Sub UpdateTerminationReason(ByVal TerminationReason As TerminationReason)

    ''' <summary>
    ''' Deletes by TerminationReasonCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteTerminationReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TerminationReasonCode As String)

#End Region

#Region "Employment Checklist"

    ''' <summary>
    ''' Returns EmploymentCheckList records keyed by a String CLCode; the list read is singular in
    ''' name but returns a query of all items.
    ''' </summary>
    <OperationContract()>
    Function GetEmploymentCheckList(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmploymentCheckList)

    ''' <summary>
    ''' Reads one EmploymentCheckList item by CLCode.
    ''' </summary>
    <OperationContract()>
    Function GetEmploymentCheckListItem(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CLCode As String) As EmploymentCheckList

    ''' <summary>
    ''' Takes the whole EmploymentCheckList ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmploymentCheckList(ByVal EmploymentCheckList As EmploymentCheckList)

    ''' <summary>
    ''' Update counterpart of InsertEmploymentCheckList.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmploymentCheckList(ByVal EmploymentCheckList As EmploymentCheckList)

    ''' <summary>
    ''' Deletes by CLCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmploymentCheckList(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CLCode As String)

#End Region

#Region "Sponser"

    ''' <summary>
    ''' Sponser is the entity's declared spelling and is used consistently in every operation of
    ''' this group.
    ''' </summary>
    <OperationContract()>
    Function GetSponsers(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Sponser)

    ''' <summary>
    ''' Reads one Sponser by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetSponser(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SponserCode As String) As Sponser

    ''' <summary>
    ''' Takes the whole Sponser ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertSponser(ByVal Sponser As Sponser)

    ''' <summary>
    ''' Update counterpart of InsertSponser.
    ''' </summary>
    <OperationContract()>
    Sub UpdateSponser(ByVal Sponser As Sponser)

    ''' <summary>
    ''' Deletes by SponserCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSponser(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SponserCode As String)

#End Region

#Region "Work Permit"

    ''' <summary>
    ''' Work permits are keyed by a String WorkPermitCode.
    ''' </summary>
    <OperationContract()>
    Function GetWorkPermits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WorkPermit)

    ''' <summary>
    ''' Reads one WorkPermit by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetWorkPermit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WorkPermitCode As String) As WorkPermit

    ''' <summary>
    ''' Takes the whole WorkPermit ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertWorkPermit(ByVal WorkPermit As WorkPermit)

    ''' <summary>
    ''' Update counterpart of InsertWorkPermit.
    ''' </summary>
    <OperationContract()>
    Sub UpdateWorkPermit(ByVal WorkPermit As WorkPermit)

    ''' <summary>
    ''' Deletes by WorkPermitCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteWorkPermit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WorkPermitCode As String)

#End Region

#Region "Movement Type"

    ''' <summary>
    ''' Movement types are scoped by ClusterCode alone, and this contract offers no insert or delete
    ''' for them.
    ''' </summary>
    <OperationContract()>
    Function GetMovementTypes(ByVal ClusterCode As String) As IQueryable(Of MovementType)

    ''' <summary>
    ''' Same cluster-only scope as GetMovementTypes; the selection is decided by the implementation.
    ''' </summary>
    <OperationContract()>
    Function GetMovementTypesApplicableForChangingUsed(ByVal ClusterCode As String) As IQueryable(Of MovementType)

    ''' <summary>
    ''' Movement types are keyed by an Integer TypeID within the cluster.
    ''' </summary>
    <OperationContract()>
    Function GetMovementType(ByVal ClusterCode As String, ByVal TypeID As Integer) As MovementType

    ''' <summary>
    ''' The only write for movement types, taking the entity plus a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMovementType(ByVal MovementType As MovementType, ByVal Commit As Boolean)


#End Region

#Region "Movement Reason"

    ''' <summary>
    ''' Movement reasons are scoped by ClusterCode alone, unlike the property-scoped HR lists.
    ''' </summary>
    <OperationContract()>
    Function GetMovementReasons(ByVal ClusterCode As String) As IQueryable(Of MovementReason)

    ''' <summary>
    ''' Reads one MovementReason by cluster and MovementReasonCode.
    ''' </summary>
    <OperationContract()>
    Function GetMovementReason(ByVal ClusterCode As String, ByVal MovementReasonCode As String) As MovementReason

    ''' <summary>
    ''' Takes the whole MovementReason ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertMovementReason(ByVal MovementReason As MovementReason)

    ''' <summary>
    ''' Update counterpart of InsertMovementReason.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMovementReason(ByVal MovementReason As MovementReason)

    ''' <summary>
    ''' Deletes by the two-part cluster key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteMovementReason(ByVal ClusterCode As String, ByVal MovementReasonCode As String)

#End Region

#Region "Custody Item"

    ''' <summary>
    ''' Custody items have a cluster-only read and a cluster-and-property overload below; this one
    ''' takes ClusterCode alone.
    ''' </summary>
    <OperationContract()>
    Function GetCustodyItems(ByVal ClusterCode As String) As IQueryable(Of CustodyItem)

    ''' <summary>
    ''' Reads one CustodyItem by cluster and CustItemCode.
    ''' </summary>
    <OperationContract()>
    Function GetCustodyItem(ByVal ClusterCode As String, ByVal CustItemCode As String) As CustodyItem

    ''' <summary>
    ''' Overload adding PropertyCode, exposed as GetCustodyItems2 so its wire name does not clash
    ''' with the cluster-only GetCustodyItems.
    ''' </summary>
    <OperationContract(Name:="GetCustodyItems2")>
    Function GetCustodyItems(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of CustodyItem)

    ''' <summary>
    ''' Overload adding PropertyCode, exposed as GetCustodyItem2; a proxy shows GetCustodyItem and
    ''' GetCustodyItem2 as separate calls.
    ''' </summary>
    <OperationContract(Name:="GetCustodyItem2")>
    Function GetCustodyItem(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CustItemCode As String) As CustodyItem

    ''' <summary>
    ''' Takes the whole CustodyItem ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertCustodyItem(ByVal CustodyItem As CustodyItem)

    ''' <summary>
    ''' Update counterpart of InsertCustodyItem.
    ''' </summary>
    <OperationContract()>
    Sub UpdateCustodyItem(ByVal CustodyItem As CustodyItem)

    ''' <summary>
    ''' Deletes by ClusterCode and CustItemCode only, with no property overload, although reads
    ''' exist at both scopes.
    ''' </summary>
    <OperationContract()>
    Sub DeleteCustodyItem(ByVal ClusterCode As String, ByVal CustItemCode As String)

#End Region

#Region "School Type"

    ''' <summary>
    ''' School types are keyed by a String SchoolTypeCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetSchoolTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SchoolType)

    ''' <summary>
    ''' Reads one SchoolType by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetSchoolType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SchoolTypeCode As String) As SchoolType

    ''' <summary>
    ''' Takes the whole SchoolType ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertSchoolType(ByVal SchoolType As SchoolType)

    ''' <summary>
    ''' Update counterpart of InsertSchoolType.
    ''' </summary>
    <OperationContract>
    Sub UpdateSchoolType(ByVal SchoolType As SchoolType)

    ''' <summary>
    ''' Deletes by SchoolTypeCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSchoolType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SchoolTypeCode As String)

#End Region

#End Region

#Region "Employee"

    ''' <summary>
    ''' Returns banks as HirarchicalBank view rows rather than entities.
    ''' </summary>
    <OperationContract()>
    Function GetBanksView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Employee.Bank.HirarchicalBank)

    ''' <summary>
    ''' Overload with an IncludeBanksWithoutBraches flag, exposed as GetBanksView2 so it does not
    ''' clash with the two-argument GetBanksView. The parameter's spelling becomes its element name
    ''' in the message.
    ''' </summary>
    <OperationContract(Name:="GetBanksView2")>
    Function GetBanksView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludeBanksWithoutBraches As Boolean) As List(Of Views.Setup.Employee.Bank.HirarchicalBank)

    ''' <summary>
    ''' Reads one Bank entity by a String BankCode.
    ''' </summary>
    <OperationContract()>
    Function GetBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankCode As String) As Bank

    ''' <summary>
    ''' Takes the whole Bank ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertBank(ByVal Bank As Bank)

    ''' <summary>
    ''' Update counterpart of InsertBank.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBank(ByVal Bank As Bank)

    ''' <summary>
    ''' Deletes by BankCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankCode As String)

    ''' <summary>
    ''' Bank branches are read as entities; the Branchs spelling is part of the wire name.
    ''' </summary>
    <OperationContract()>
    Function GetBankBranchs(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BankBranch)

    ''' <summary>
    ''' Reads one BankBranch by a String BankBranchCode, with no BankCode in the key.
    ''' </summary>
    <OperationContract()>
    Function GetBankBranch(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankBranchCode As String) As BankBranch

    ''' <summary>
    ''' Takes the whole BankBranch ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertBankBranch(ByVal BankBranch As BankBranch)

    ''' <summary>
    ''' Update counterpart of InsertBankBranch.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBankBranch(ByVal BankBranch As BankBranch)

    ''' <summary>
    ''' Deletes by BankBranchCode alone, matching the key of GetBankBranch.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBankBranch(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankBranchCode As String)

#End Region

#Region "Miscellaneous"

#Region "Main Setup"
    ''' <summary>
    ''' Returns the MainSetup entity; the view below returns Views.Setup.Main.MainSetup, a different
    ''' type with the same short name.
    ''' </summary>
    <OperationContract()>
    Function GetMainSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MainSetup

    ''' <summary>
    ''' Returns the view form of main setup, the type UpdateMainSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetMainSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Main.MainSetup

    ''' <summary>
    ''' Takes no arguments at all, not even a ClusterCode, so its Integer list cannot vary by
    ''' cluster or property through its parameters.
    ''' </summary>
    <OperationContract()>
    Function GetMonthCutOffDayList() As List(Of Integer)

    ''' <summary>
    ''' Takes the view form; the legacy UpdateMainSetup2 takes the MainSetup entity instead.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMainSetup(ByVal MainSetupView As Views.Setup.Main.MainSetup)

    ''' <summary>
    ''' Takes a MainSetup entity rather than keys, so the cluster and property come from the entity
    ''' passed in, and returns Views.HR.Transactions.Vacation rows.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationsViolatingCutoffDays(ByVal MainSetup As MainSetup) As List(Of Views.HR.Transactions.Vacation)
#End Region

#Region "Property Currency"

    ''' <summary>
    ''' Property currencies are keyed by a String CurrencyCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyCurrencies(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PropertyCurrency)

    ''' <summary>
    ''' Returns Currency entities, the system currency type, rather than the PropertyCurrency link
    ''' records returned above.
    ''' </summary>
    <OperationContract()>
    Function GetCurrenciesByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Currency)

    ''' <summary>
    ''' Reads one PropertyCurrency by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyCurrency(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CurrencyCode As String) As PropertyCurrency

    ''' <summary>
    ''' Takes the entity with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertPropertyCurrency(ByVal PropertyCurrency As PropertyCurrency, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes the entity with a Commit flag, like the insert.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePropertyCurrency(ByVal PropertyCurrency As PropertyCurrency, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by key and, unlike the insert and update, takes no Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeletePropertyCurrency(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CurrencyCode As String)

#End Region

#Region "BackOffice"

#Region "Main"

    ''' <summary>
    ''' Returns the BOSetup entity; the view read below returns Views.Setup.BackOffice.Main.
    ''' </summary>
    <OperationContract()>
    Function GetBOSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As BOSetup

    ''' <summary>
    ''' Returns the view form that UpdateBOMainSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetBOMainSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.BackOffice.Main

    ''' <summary>
    ''' Takes the Main view rather than the BOSetup entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOMainSetup(ByVal BOMainSetup As Views.Setup.BackOffice.Main)

    ''' <summary>
    ''' Returns VoucherDetails view rows per allowance.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesVoucherDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.VoucherDetails)

    ''' <summary>
    ''' Takes one VoucherDetails row plus Commit, like the other per-allowance detail updates.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAllowanceVoucherDetails(ByVal AllowanceVoucherDetailsView As Views.Setup.Benefits.Allowance.VoucherDetails, ByVal Commit As Boolean)

#End Region

#Region "TCodes Setup"

    ''' <summary>
    ''' TCode setups are keyed by a String TCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetBOTCodeSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOTCodeSetup)

    ''' <summary>
    ''' Clustercode is lowercased here; Visual Basic ignores the case, but the message element keeps
    ''' the declared spelling.
    ''' </summary>
    <OperationContract()>
    Function GetBOTCodeSetup(ByVal Clustercode As String, ByVal PropertyCode As String, ByVal TCode As String) As BOTCodeSetup

    ''' <summary>
    ''' BOTCodeSetup is ByRef, so the entity travels back in the reply and the client's variable is
    ''' replaced with the service's state after the call.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOTCodeSetup(ByRef BOTCodeSetup As BOTCodeSetup)

    ''' <summary>
    ''' Also ByRef, so the updated entity is returned to the client.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOTCodeSetup(ByRef BOTCodeSetup As BOTCodeSetup)

    ''' <summary>
    ''' Deletes by TCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOTCodeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TCode As String)

#End Region

#Region "Voucher Types Setup"

    ''' <summary>
    ''' Voucher type setups are keyed by a String VoucherTypeCode.
    ''' </summary>
    <OperationContract()>
    Function GetBOVoucherTypeSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVoucherTypeSetup)

    ''' <summary>
    ''' Reads one BOVoucherTypeSetup by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetBOVoucherTypeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VoucherTypeCode As String) As BOVoucherTypeSetup

    ''' <summary>
    ''' ByRef, so the entity comes back to the client in the reply.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOVoucherTypeSetup(ByRef BOVoucherTypeSetup As BOVoucherTypeSetup)

    ''' <summary>
    ''' ByRef like the insert.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOVoucherTypeSetup(ByRef BOVoucherTypeSetup As BOVoucherTypeSetup)

    ''' <summary>
    ''' Deletes by VoucherTypeCode.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOVoucherTypeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VoucherTypeCode As String)

#End Region

#Region "Accounts Setup"

    ''' <summary>
    ''' Back-office accounts are keyed by a String AccountNumber.
    ''' </summary>
    <OperationContract()>
    Function GetBOAccounts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOAccount)

    ''' <summary>
    ''' Reads one BOAccount by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetBOAccount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AccountNumber As String) As BOAccount

    ''' <summary>
    ''' Takes the whole BOAccount ByVal, unlike the ByRef TCode and voucher type writes.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOAccount(ByVal BOAccount As BOAccount)

    ''' <summary>
    ''' Update counterpart of InsertBOAccount.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOAccount(ByVal BOAccount As BOAccount)

    ''' <summary>
    ''' Deletes by AccountNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOAccount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AccountNumber As String)

#End Region

#Region "Mapping"

    ''' <summary>
    ''' Returns the mapping Main view for one property, the type UpdateBOMappingMainSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetBOMappingMainSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.BackOffice.Mapping.Main

    ''' <summary>
    ''' Takes the Mapping.Main view as its only argument; the keys must therefore travel inside the
    ''' view.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOMappingMainSetup(ByVal BOMappingMainSetup As Views.Setup.BackOffice.Mapping.Main)

#Region "Allowances Mapping"

    ''' <summary>
    ''' Allowance mappings are keyed by an Integer RuleID within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetBOAllowanceMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOAllowanceMapping)

    ''' <summary>
    ''' Returns Mapping.Allowance view rows, the same type the insert, update and import operations
    ''' below accept.
    ''' </summary>
    <OperationContract()>
    Function GetBOAllowanceMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Allowance)

    ''' <summary>
    ''' Returns Item_Collection rows, the general shape also used by the other WithSystemCollections
    ''' reads.
    ''' </summary>
    <OperationContract>
    Function GetAllowancesWithSystemCollectionsForBOAllowanceMapping(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Returns an Integer for a new allowance mapping rule.
    ''' </summary>
    <OperationContract()>
    Function GetNewBOAllowanceMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Reads one BOAllowanceMapping entity by RuleID.
    ''' </summary>
    <OperationContract()>
    Function GetBOAllowanceMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOAllowanceMapping

    ''' <summary>
    ''' Takes two BOAllowanceMapping entities and no keys, so the cluster, property and rule IDs
    ''' must travel inside them.
    ''' </summary>
    <OperationContract()>
    Sub SwapBOAllowanceMappingRules(ByVal FirstBOAllowanceMapping As BOAllowanceMapping, ByVal SecondBOAllowanceMapping As BOAllowanceMapping)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOAllowanceMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Takes the view rather than the entity; the legacy InsertBOAllowanceMapping2 takes the
    ''' entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOAllowanceMapping(ByVal BOAllowanceMappingView As Views.Setup.BackOffice.Mapping.Allowance)

    ''' <summary>
    ''' Takes the view; the legacy UpdateBOAllowanceMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOAllowanceMapping(ByVal BOAllowanceMappingView As Views.Setup.BackOffice.Mapping.Allowance)

    ''' <summary>
    ''' A Sub that returns nothing, so any sheet it produces is not carried in the reply; FilePath
    ''' is an ordinary String for the implementation to use. The Boolean flags come in pairs per
    ''' dimension, with AdminUnitLevel as a nullable Integer, and the allowance dimension adds
    ''' explicit String and Integer lists that the due salary and indemnity variants lack.
    ''' </summary>
    <OperationContract()>
    Sub CreateBOAllowanceMappingGeneratedRulesExcelSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ByAdminUnits As Boolean, ByVal AdminUnitLevel As Integer?,
                                                         ByVal ByAdminUnitCollections As Boolean, ByVal ByOccupations As Boolean, ByVal ByOccupationCollections As Boolean, ByVal ByGrades As Boolean, ByVal ByGradeCollection As Boolean,
                                                         ByVal ByEmployeeType As Boolean, ByVal ByEmployeeTypeCollections As Boolean, ByVal ByEmployee As Boolean, ByVal ByEmployeeCollections As Boolean, ByVal ByAllowance As Boolean,
                                                         ByVal ByAllowanceCollection As Boolean, ByVal Allowances As List(Of String), ByVal AllowanceCollections As List(Of Integer), ByVal FilePath As String)

    ''' <summary>
    ''' Takes the rules as a list of Mapping.Allowance views plus an Append flag; the two values of
    ''' Append are handled by the implementation.
    ''' </summary>
    <OperationContract()>
    Sub ImportBOAllowanceMappingRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceMappingRulesView As List(Of Views.Setup.BackOffice.Mapping.Allowance), ByVal Append As Boolean)

#End Region

#Region "Deduction Mapping"

    ''' <summary>
    ''' Deduction mappings follow the same RuleID pattern as allowance mappings.
    ''' </summary>
    <OperationContract()>
    Function GetBODeductionMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BODeductionMapping)

    ''' <summary>
    ''' Returns Mapping.Deduction view rows, the type the insert and update below accept.
    ''' </summary>
    <OperationContract()>
    Function GetBODeductionMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Deduction)

    ''' <summary>
    ''' Returns Item_Collection rows for deductions, paralleling the allowance version.
    ''' </summary>
    <OperationContract>
    Function GetDeductionsWithSystemCollectionsForBODeductionMapping(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Returns an Integer for a new deduction mapping rule.
    ''' </summary>
    <OperationContract()>
    Function GetNewBODeductionMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Reads one BODeductionMapping by RuleID.
    ''' </summary>
    <OperationContract()>
    Function GetBODeductionMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BODeductionMapping

    ''' <summary>
    ''' Takes two entities and no keys; everything needed travels inside them.
    ''' </summary>
    <OperationContract()>
    Sub SwapBODeductionMappingRules(ByVal FirstBODeductionMapping As BODeductionMapping, ByVal SecondBODeductionMapping As BODeductionMapping)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBODeductionMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Takes the view form; the legacy InsertBODeductionMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertBODeductionMapping(ByVal BODeductionMappingView As Views.Setup.BackOffice.Mapping.Deduction)

    ''' <summary>
    ''' Takes the view form; the legacy UpdateBODeductionMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBODeductionMapping(ByVal BODeductionMappingView As Views.Setup.BackOffice.Mapping.Deduction)

#End Region

#Region "Due Salary Mapping"

    ''' <summary>
    ''' Due salary mappings follow the RuleID pattern; this group has no Item_Collection read.
    ''' </summary>
    <OperationContract()>
    Function GetBODueSalaryMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BODueSalaryMapping)

    ''' <summary>
    ''' Reads one BODueSalaryMapping by RuleID.
    ''' </summary>
    <OperationContract()>
    Function GetBODueSalaryMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BODueSalaryMapping

    ''' <summary>
    ''' Returns Mapping.DueSalary view rows.
    ''' </summary>
    <OperationContract()>
    Function GetBODueSalaryMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.DueSalary)

    ''' <summary>
    ''' Returns an Integer for a new due salary mapping rule.
    ''' </summary>
    <OperationContract()>
    Function GetNewBODueSalaryMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes two entities and no keys.
    ''' </summary>
    <OperationContract()>
    Sub SwapBODueSalaryMappingRules(ByVal FirstBODueSalaryMapping As BODueSalaryMapping, ByVal SecondBODueSalaryMapping As BODueSalaryMapping)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBODueSalaryMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Takes the view form; the legacy InsertBODueSalaryMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertBODueSalaryMapping(ByVal BODueSalaryMappingView As Views.Setup.BackOffice.Mapping.DueSalary)

    ''' <summary>
    ''' Takes the view form; the legacy UpdateBODueSalaryMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBODueSalaryMapping(ByVal BODueSalaryMappingView As Views.Setup.BackOffice.Mapping.DueSalary)

    ''' <summary>
    ''' Same flag layout as the allowance sheet operation but without the allowance flags and lists;
    ''' FilePath is the last argument and nothing is returned.
    ''' </summary>
    <OperationContract()>
    Sub CreateBODueSalaryMappingGeneratedRulesExcelSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ByAdminUnits As Boolean, ByVal AdminUnitLevel As Integer?,
                                                         ByVal ByAdminUnitCollections As Boolean, ByVal ByOccupations As Boolean, ByVal ByOccupationCollections As Boolean, ByVal ByGrades As Boolean, ByVal ByGradeCollection As Boolean,
                                                         ByVal ByEmployeeType As Boolean, ByVal ByEmployeeTypeCollections As Boolean, ByVal ByEmployee As Boolean, ByVal ByEmployeeCollections As Boolean, ByVal FilePath As String)
    ''' <summary>
    ''' Imports DueSalary views with an Append flag, like the allowance import.
    ''' </summary>
    <OperationContract()>
    Sub ImportBODueSalaryMappingRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DueSalaryMappingRulesView As List(Of Views.Setup.BackOffice.Mapping.DueSalary), ByVal Append As Boolean)

#End Region

#Region "Indemnity Mapping"

    ''' <summary>
    ''' Indemnity mappings follow the RuleID pattern.
    ''' </summary>
    <OperationContract()>
    Function GetBOIndemnityMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOIndemnityMapping)

    ''' <summary>
    ''' Reads one BOIndemnityMapping by RuleID.
    ''' </summary>
    <OperationContract()>
    Function GetBOIndemnityMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOIndemnityMapping

    ''' <summary>
    ''' Returns Mapping.Indemnity view rows.
    ''' </summary>
    <OperationContract()>
    Function GetBOIndemnityMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Indemnity)

    ''' <summary>
    ''' Returns an Integer for a new indemnity mapping rule.
    ''' </summary>
    <OperationContract()>
    Function GetNewBOIndemnityMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes two entities and no keys.
    ''' </summary>
    <OperationContract()>
    Sub SwapBOIndemnityMappingRules(ByVal FirstBOIndemnityMapping As BOIndemnityMapping, ByVal SecondBOIndemnityMapping As BOIndemnityMapping)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOIndemnityMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Takes the view form; the legacy InsertBOIndemnityMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOIndemnityMapping(ByVal BOIndemnityMappingView As Views.Setup.BackOffice.Mapping.Indemnity)

    ''' <summary>
    ''' Takes the view form; the legacy UpdateBOIndemnityMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOIndemnityMapping(ByVal BOIndemnityMappingView As Views.Setup.BackOffice.Mapping.Indemnity)


    ''' <summary>
    ''' Same flag layout as the due salary sheet operation, ending with FilePath and returning
    ''' nothing.
    ''' </summary>
    <OperationContract()>
    Sub CreateBOIndemnityMappingGeneratedRulesExcelSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ByAdminUnits As Boolean, ByVal AdminUnitLevel As Integer?,
                                                         ByVal ByAdminUnitCollections As Boolean, ByVal ByOccupations As Boolean, ByVal ByOccupationCollections As Boolean, ByVal ByGrades As Boolean, ByVal ByGradeCollection As Boolean,
                                                         ByVal ByEmployeeType As Boolean, ByVal ByEmployeeTypeCollections As Boolean, ByVal ByEmployee As Boolean, ByVal ByEmployeeCollections As Boolean, ByVal FilePath As String)
    ''' <summary>
    ''' Imports Indemnity views with an Append flag.
    ''' </summary>
    <OperationContract()>
    Sub ImportBOIndemnityMappingRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IndemnityMappingRulesView As List(Of Views.Setup.BackOffice.Mapping.Indemnity), ByVal Append As Boolean)

#End Region

#Region "Static Mapping"

    ''' <summary>
    ''' Statistic mappings add a voucher type code to the key, so each voucher type carries its own
    ''' rule set.
    ''' </summary>
    <OperationContract>
    Function GetBOStatisticMappings(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchTypeCode As String) As IQueryable(Of BOStatisticMapping)

    ''' <summary>
    ''' The voucher type parameter is named VouchType here and VouchTypeCode elsewhere in the group;
    ''' it holds the same String in each.
    ''' </summary>
    <OperationContract()>
    Function GetBOStatisticMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchType As String, ByVal RuleID As Integer) As BOStatisticMapping

    ''' <summary>
    ''' Returns Mapping.Statistic view rows for one voucher type.
    ''' </summary>
    <OperationContract()>
    Function GetBOStatisticMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchTypeCode As String) As List(Of Views.Setup.BackOffice.Mapping.Statistic)

    ''' <summary>
    ''' Rule numbers are requested per voucher type, since VouchTypeCode is part of the key.
    ''' </summary>
    <OperationContract()>
    Function GetNewBOStatisticMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchTypeCode As String) As Integer

    ''' <summary>
    ''' Scoped by ClusterCode alone and returns BOVouchType entities, the same type GetBOVouchTypes
    ''' returns in the system views region.
    ''' </summary>
    <OperationContract>
    Function GetBOStaticVouchTypes(ByVal ClusterCode As String) As IQueryable(Of BOVouchType)

    ''' <summary>
    ''' Takes two entities and no keys.
    ''' </summary>
    <OperationContract()>
    Sub SwapBOStatisticMappingRules(ByVal FirstBOStatisticMapping As BOStatisticMapping, ByVal SecondBOStatisticMapping As BOStatisticMapping)

    ''' <summary>
    ''' Takes RuleID before VouchTypeCode, the reverse of the order in GetBOStatisticMapping, so
    ''' callers must watch the argument order.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOStatisticMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer, ByVal VouchTypeCode As String)

    ''' <summary>
    ''' Takes the view form; the legacy InsertBOStatisticMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOStatisticMapping(ByVal BOStatisticMappingView As Views.Setup.BackOffice.Mapping.Statistic)

    ''' <summary>
    ''' Takes the view form; the legacy UpdateBOStatisticMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOStatisticMapping(ByVal BOStatisticMappingView As Views.Setup.BackOffice.Mapping.Statistic)

#End Region

#Region "Ticket Mapping"

    ''' <summary>
    ''' Ticket mappings follow the RuleID pattern.
    ''' </summary>
    <OperationContract()>
    Function GetBOTicketMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOTicketMapping)

    ''' <summary>
    ''' Reads one BOTicketMapping by RuleID.
    ''' </summary>
    <OperationContract()>
    Function GetBOTicketMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOTicketMapping

    ''' <summary>
    ''' Returns Mapping.Ticket view rows.
    ''' </summary>
    <OperationContract()>
    Function GetBOTicketMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Ticket)

    ''' <summary>
    ''' Returns an Integer for a new ticket mapping rule.
    ''' </summary>
    <OperationContract()>
    Function GetNewBOTicketMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes two entities and no keys.
    ''' </summary>
    <OperationContract()>
    Sub SwapBOTicketMappingRules(ByVal FirstBOTicketMapping As BOTicketMapping, ByVal SecondBOTicketMapping As BOTicketMapping)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOTicketMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Takes the view form; the legacy InsertBOTicketMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOTicketMapping(ByVal BOTicketMappingView As Views.Setup.BackOffice.Mapping.Ticket)

    ''' <summary>
    ''' Takes the view form; the legacy UpdateBOTicketMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOTicketMapping(ByVal BOTicketMappingView As Views.Setup.BackOffice.Mapping.Ticket)

#End Region

#Region "Vacation Type Mapping"

    ''' <summary>
    ''' Vacation type mappings follow the RuleID pattern.
    ''' </summary>
    <OperationContract()>
    Function GetBOVacationTypeMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVacationTypeMapping)

    ''' <summary>
    ''' Reads one BOVacationTypeMapping by RuleID.
    ''' </summary>
    <OperationContract()>
    Function GetBOVacationTypeMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOVacationTypeMapping

    ''' <summary>
    ''' Returns Mapping.VacationType view rows.
    ''' </summary>
    <OperationContract()>
    Function GetBOVacationTypeMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.VacationType)

    ''' <summary>
    ''' Returns an Integer for a new vacation type mapping rule.
    ''' </summary>
    <OperationContract()>
    Function GetNewBOVacationTypeMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes two entities and no keys.
    ''' </summary>
    <OperationContract>
    Sub SwapBOVacationTypeMappingRules(ByVal FirstBOVacationTypeMapping As BOVacationTypeMapping, ByVal SecondBOVacationTypeMapping As BOVacationTypeMapping)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteBOVacationTypeMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Takes the view form; the legacy InsertBOVacationTypeMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertBOVacationTypeMapping(ByVal BOVacationTypeMappingView As Views.Setup.BackOffice.Mapping.VacationType)

    ''' <summary>
    ''' Takes the view form; the legacy UpdateBOVacationTypeMapping2 takes the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateBOVacationTypeMapping(ByVal BOVacationTypeMappingView As Views.Setup.BackOffice.Mapping.VacationType)

#End Region

#Region "Generic Mapping Functions"

    ''' <summary>
    ''' Turns an XML String into a list of TCode views, the reverse of GetXMLFromTCodes, and takes
    ''' both cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetTCodesFromXML(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TValuesXML As String) As List(Of Views.Setup.BackOffice.Mapping.TCode)

    ''' <summary>
    ''' Takes only ClusterCode, while the reverse conversion above also takes PropertyCode, so
    ''' nothing property-specific can enter through the parameters here.
    ''' </summary>
    <OperationContract()>
    Function GetXMLFromTCodes(ByVal ClusterCode As String, ByVal TCodeValues As List(Of Views.Setup.BackOffice.Mapping.TCode)) As String

#End Region

#End Region

#End Region

#Region "Property Preference"

    ''' <summary>
    ''' Returns a single PropertyPreference entity even though the name is plural.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyPreferences(ByVal ClusterCode As String, ByVal PropertyCode As String) As PropertyPreference

    ''' <summary>
    ''' Returns the PropertyPeferences view, spelled as declared, which UpdatePropertyPreferences
    ''' accepts.
    ''' </summary>
    <OperationContract()>
    Function GetPropertyPreferencesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.PropertyPeferences

    ''' <summary>
    ''' Takes the view; UpdatePropertyPreference in the legacy region takes the entity instead and,
    ''' differing in name by one letter, needs no Name alias.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePropertyPreferences(ByVal PropertyPreferenceView As Views.Setup.Miscellaneous.PropertyPeferences)

#End Region

#Region "Reports"

    ''' <summary>
    ''' Returns SQLProfile rows from SystemViews for one cluster.
    ''' </summary>
    <OperationContract()>
    Function GetSqlProfilesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.SQLProfile)

    ''' <summary>
    ''' Parameterless overload exposed as GetSqlProfilesView2 so it does not clash on the wire with
    ''' the cluster-scoped version.
    ''' </summary>
    <OperationContract(Name:="GetSqlProfilesView2")>
    Function GetSqlProfilesView() As List(Of Entities.Extensions.SystemViews.SQLProfile)

    ''' <summary>
    ''' Returns the ReportSetup entity; the view read below returns
    ''' Views.Setup.Miscellaneous.ReportSetup.
    ''' </summary>
    <OperationContract()>
    Function GetReportSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ReportSetup

    ''' <summary>
    ''' Returns the view form that UpdateReportSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetReportSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.ReportSetup

    ''' <summary>
    ''' Takes the view rather than the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateReportSetup(ByVal ReportSetupView As Views.Setup.Miscellaneous.ReportSetup)

#End Region

#Region "Input Mask"

    ''' <summary>
    ''' Input masks are keyed by a String FieldCode within the cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetInputMasks(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of InputMask)

    ''' <summary>
    ''' Reads one InputMask by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetInputMask(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FieldCode As String) As InputMask

    ''' <summary>
    ''' InputMask is ByRef, so the updated entity is sent back to the caller; there is no insert or
    ''' delete for input masks here.
    ''' </summary>
    <OperationContract()>
    Sub UpdateInputMask(ByRef InputMask As InputMask)

#End Region

#Region "Admin Unit Level"

    ''' <summary>
    ''' Admin unit levels are keyed by an Integer LevelNumber.
    ''' </summary>
    <OperationContract()>
    Function GetAdminUnitLevels(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnitLevel)

    ''' <summary>
    ''' Reads one AdminUnitLevel by LevelNumber.
    ''' </summary>
    <OperationContract()>
    Function GetAdminUnitLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LevelNumber As Integer) As AdminUnitLevel

    ''' <summary>
    ''' Takes the whole AdminUnitLevel ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertAdminUnitLevel(ByVal AdminUnitLevel As AdminUnitLevel)

    ''' <summary>
    ''' Update counterpart of InsertAdminUnitLevel.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAdminUnitLevel(ByVal AdminUnitLevel As AdminUnitLevel)

    ''' <summary>
    ''' Deletes by LevelNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteAdminUnitLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LevelNumber As Integer)

#End Region

#Region "HumanResource"

    ''' <summary>
    ''' Returns the HRSetup entity; the view below returns Views.Setup.Miscellaneous.HRSetup.
    ''' </summary>
    <OperationContract()>
    Function GetHRSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As HRSetup

    ''' <summary>
    ''' Returns the view form that UpdateHRSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetHRSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.HRSetup

    ''' <summary>
    ''' Cluster-scoped and returns custom report views, the same element type as
    ''' GetCustomReportsView in the report region.
    ''' </summary>
    <OperationContract()>
    Function GetWarningCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Same cluster scope and element type as the warning reports read.
    ''' </summary>
    <OperationContract()>
    Function GetRecognitionCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Takes the view rather than the HRSetup entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateHRSetup(ByVal HRSetupView As Views.Setup.Miscellaneous.HRSetup)

#End Region

#Region "Payroll"

    ''' <summary>
    ''' Returns the PayrollSetup entity; the view below returns
    ''' Views.Setup.Miscellaneous.PayrollSetup.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollSetup

    ''' <summary>
    ''' Returns the view form that UpdatePayrollSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.PayrollSetup

    ''' <summary>
    ''' Cluster-scoped list of custom report views.
    ''' </summary>
    <OperationContract()>
    Function GetPayslipCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Cluster-scoped list of custom report views, like the payslip reports read.
    ''' </summary>
    <OperationContract()>
    Function GetVacationAdvancePaymentCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Takes the view rather than the PayrollSetup entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePayrollSetup(ByVal PayrollSetupView As Views.Setup.Miscellaneous.PayrollSetup)

#End Region

#End Region

#Region "Cluster"

    ''' <summary>
    ''' Returns the Cluster entity for one ClusterCode.
    ''' </summary>
    <OperationContract>
    Function GetCluster(ByVal ClusterCode As String) As Cluster

    ''' <summary>
    ''' Returns a single ClusterPreference per cluster.
    ''' </summary>
    <OperationContract()>
    Function GetClusterPreferences(ByVal ClusterCode As String) As ClusterPreference

    ''' <summary>
    ''' The parameter type is written Entities.ClusterPreference while the read above names it
    ''' without the prefix; both refer to the same entity type.
    ''' </summary>
    <OperationContract()>
    Sub UpdateClusterPreference(ByVal ClusterPreference As Entities.ClusterPreference)

    ''' <summary>
    ''' Returns one PasswordPolicySetup per cluster.
    ''' </summary>
    <OperationContract()>
    Function GetPasswordPolicySetup(ByVal ClusterCode As String) As PasswordPolicySetup

    ''' <summary>
    ''' The only write for the password policy in this contract.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePasswordPolicySetup(ByVal PasswordPolicySetup As PasswordPolicySetup)

    ''' <summary>
    ''' Returns AnonymousTypes.SystemLexicon rows for one cluster and language, a different type
    ''' from the Entities.SystemLexicon used by the single-item read and the writes.
    ''' </summary>
    <OperationContract()>
    Function GetSystemLexiconList(ByVal ClusterCode As String, ByVal LanguageCode As String) As List(Of Entities.Extensions.AnonymousTypes.SystemLexicon)

    ''' <summary>
    ''' Takes only an Integer LexiconID, with no ClusterCode, so one ID identifies the item across
    ''' clusters.
    ''' </summary>
    <OperationContract()>
    Function GetSystemLexiconItem(ByVal LexiconID As Integer) As Entities.SystemLexicon

    ''' <summary>
    ''' Takes the entity with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertSystemLexicon(ByVal SystemLexicon As Entities.SystemLexicon, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes the entity with a Commit flag, like the insert.
    ''' </summary>
    <OperationContract()>
    Sub UpdateSystemLexicon(ByVal SystemLexicon As Entities.SystemLexicon, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by Integer LexiconID with Commit; the legacy DeleteSystemLexicon2 takes the entity
    ''' ByRef instead.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSystemLexicon(ByVal LexiconID As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns AuditLogTable view rows for one cluster.
    ''' </summary>
    <OperationContract()>
    Function GetAuditLogTablesView(ByVal ClusterCode As String) As List(Of Views.Setup.Cluster.AuditLogTable)

    ''' <summary>
    ''' Same element type as GetAuditLogTablesView over the same cluster key.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeAuditLogTablesView(ByVal ClusterCode As String) As List(Of Views.Setup.Cluster.AuditLogTable)

    ''' <summary>
    ''' Takes the whole list of AuditLogTable rows and no separate ClusterCode.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAuditLogTables(ByVal AuditLogTablesList As List(Of Views.Setup.Cluster.AuditLogTable))

    ''' <summary>
    ''' Returns TKInterface entities for one cluster.
    ''' </summary>
    <OperationContract()>
    Function GetTimekeepingInterfaces(ByVal ClusterCode As String) As IQueryable(Of TKInterface)

    ''' <summary>
    ''' Takes only a Boolean FullRecords and no cluster, so its result cannot vary by cluster
    ''' through the parameters.
    ''' </summary>
    <OperationContract()>
    Function GetTimeKeepingInterfaceDataSourceItemsView(ByVal FullRecords As Boolean) As List(Of Views.Setup.General.DataSourceItem)

    ''' <summary>
    ''' Returns the SystemViews TimeKeepingInterface view, the type the insert and update below
    ''' take.
    ''' </summary>
    <OperationContract()>
    Function GetTimeKeepingInterfacesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.TimeKeepingInterface)

    ''' <summary>
    ''' Reads one interface view by an Integer InterfaceID within the cluster.
    ''' </summary>
    <OperationContract()>
    Function GetTimeKeepingInterfaceView(ByVal ClusterCode As String, ByVal InterfaceID As Integer) As Entities.Extensions.SystemViews.TimeKeepingInterface

    ''' <summary>
    ''' Returns the details list for one interface, the first of the two lists the insert and update
    ''' take.
    ''' </summary>
    <OperationContract()>
    Function GetTimeKeepingInterfaceDetailsView(ByVal ClusterCode As String, ByVal InterfaceID As Integer) As List(Of TimeKeepingInterfaceDetails)

    ''' <summary>
    ''' Returns the leaves list for one interface, the second list the insert and update take.
    ''' </summary>
    <OperationContract()>
    Function GetTimeKeepingInterfaceLeavesView(ByVal ClusterCode As String, ByVal InterfaceID As Integer) As List(Of TimeKeepingInterfaceLeave)

    ''' <summary>
    ''' Sends the interface view with both its details and leaves lists in one call.
    ''' </summary>
    <OperationContract>
    Sub InsertTimeKeepingInterface(ByVal TKInterfaceView As Entities.Extensions.SystemViews.TimeKeepingInterface,
                                   ByVal TKInterfaceDetails As List(Of TimeKeepingInterfaceDetails),
                                   ByVal TKInterfaceLeaves As List(Of TimeKeepingInterfaceLeave))

    ''' <summary>
    ''' Same three-part payload as the insert.
    ''' </summary>
    <OperationContract>
    Sub UpdateTimeKeepingInterface(ByVal TKInterfaceView As Entities.Extensions.SystemViews.TimeKeepingInterface,
                                   ByVal TKInterfaceDetails As List(Of TimeKeepingInterfaceDetails),
                                   ByVal TKInterfaceLeaves As List(Of TimeKeepingInterfaceLeave))

    ''' <summary>
    ''' Deletes by ClusterCode and InterfaceID only; the lists are not passed.
    ''' </summary>
    <OperationContract>
    Sub DeleteTimeKeepingInterface(ByVal ClusterCode As String, ByVal InterfaceID As Integer)

#End Region

#Region "Workflow"

#Region "Request Type Setup"

    ''' <summary>
    ''' Returns WFRequestTypeSetup entities for one property; the name says RequestSetups but the
    ''' element type is the request type setup.
    ''' </summary>
    <OperationContract()>
    Function GetWorkFlowRequestSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WFRequestTypeSetup)


    ''' <summary>
    ''' Reads one setup by an Integer RequestTypeID.
    ''' </summary>
    <OperationContract()>
    Function GetWorkFlowRequestTypeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RequestTypeID As Integer) As WFRequestTypeSetup


    ''' <summary>
    ''' Takes the entity ByVal; there is no insert or delete for request type setups here.
    ''' </summary>
    <OperationContract()>
    Sub UpdateWorkFlowRequestTypeSetup(ByVal WorkFlowRequestTypeSetup As WFRequestTypeSetup)


#End Region

#Region "Request Type Rule"

    ''' <summary>
    ''' Returns RequestTypeRule view rows for one property, while the writes below take
    ''' WFRequestTypeRule entities.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestTypeRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of RequestTypeRule)

    ''' <summary>
    ''' Rule numbers are requested per RequestTypeID, so numbering is separate for each request
    ''' type.
    ''' </summary>
    <OperationContract()>
    Function GetNewWFRequestTypeRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RequestTypeID As Integer) As Integer

    ''' <summary>
    ''' Takes the WFRequestTypeRule entity ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertWFRequestTypeRule(ByVal WFRequestTypeRule As WFRequestTypeRule)

    ''' <summary>
    ''' Update counterpart of InsertWFRequestTypeRule.
    ''' </summary>
    <OperationContract()>
    Sub UpdateWFRequestTypeRule(ByVal WFRequestTypeRule As WFRequestTypeRule)

    ''' <summary>
    ''' The key is four parts: cluster, property, RequestTypeID and RuleNumber.
    ''' </summary>
    <OperationContract()>
    Sub DeleteWFRequestTypeRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RequestTypeID As Integer, ByVal RuleNumber As Integer)

#End Region

#Region "Workflow Setup"

    ''' <summary>
    ''' Returns the WFSetup entity; the view read below returns the WorkflowSetup view.
    ''' </summary>
    <OperationContract()>
    Function GetWorkflowSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As WFSetup

    ''' <summary>
    ''' Returns the WorkflowSetup view that UpdateWorkflowSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetWorkflowSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As WorkflowSetup

    ''' <summary>
    ''' Takes the view; the legacy UpdateWorkflowSetup2 takes the WFSetup entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateWorkflowSetup(ByVal WorkflowSetupView As WorkflowSetup)

#End Region

#Region "Workflow E-mail Template"

    ''' <summary>
    ''' E-mail templates are keyed by an Integer TemplateID within the cluster and property.
    ''' </summary>
    <OperationContract>
    Function GetWFEmailTemplates(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WFEmailTemplate)

    ''' <summary>
    ''' Reads one WFEmailTemplate by TemplateID.
    ''' </summary>
    <OperationContract>
    Function GetWFEmailTemplate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TemplateID As Integer) As WFEmailTemplate

    ''' <summary>
    ''' Returns TemplateDataSource rows for one property; the legacy GetWFEmailTemplateDataSources2
    ''' takes ClusterCode alone.
    ''' </summary>
    <OperationContract>
    Function GetWFEmailTemplateDataSources(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.TemplateDataSource)

    ''' <summary>
    ''' Takes the whole WFEmailTemplate ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertWFEmailTemplate(ByVal WFEmailTemplate As WFEmailTemplate)

    ''' <summary>
    ''' Update counterpart of InsertWFEmailTemplate.
    ''' </summary>
    <OperationContract>
    Sub UpdateWFEmailTemplate(ByVal WFEmailTemplate As WFEmailTemplate)

    ''' <summary>
    ''' Deletes by TemplateID.
    ''' </summary>
    <OperationContract>
    Sub DeleteWFEmailTemplate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TemplateID As Integer)

#End Region

#Region "Workflow E-mail Template Rule"

    ''' <summary>
    ''' Template rules are keyed by an Integer RuleID.
    ''' </summary>
    <OperationContract>
    Function GetWFEmailTemplateRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WFEmailTemplateRule)

    ''' <summary>
    ''' Reads one WFEmailTemplateRule by RuleID.
    ''' </summary>
    <OperationContract>
    Function GetWFEmailTemplateRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As WFEmailTemplateRule

    ''' <summary>
    ''' Takes the whole rule ByVal.
    ''' </summary>
    <OperationContract>
    Sub InsertWFEmailTemplateRule(ByVal WFEmailTemplateRule As WFEmailTemplateRule)

    ''' <summary>
    ''' Update counterpart of InsertWFEmailTemplateRule.
    ''' </summary>
    <OperationContract>
    Sub UpdateWFEmailTemplateRule(ByVal WFEmailTemplateRule As WFEmailTemplateRule)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract>
    Sub DeleteWFEmailTemplateRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Returns an Integer for a new template rule.
    ''' </summary>
    <OperationContract>
    Function GetNewWFEmailTemplateRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes two rule entities and no keys, like the back-office swap operations.
    ''' </summary>
    <OperationContract>
    Sub SwapWFEmailTemplateRules(ByVal FirstWFEmailTemplateRule As WFEmailTemplateRule, ByVal SecondWFEmailTemplateRule As WFEmailTemplateRule)


#End Region

#Region "Workflow E-mail Notification Rule"

    ''' <summary>
    ''' Returns NotificationRule views; the system notification group below uses the same view type.
    ''' </summary>
    <OperationContract>
    Function GetWFEmailRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of NotificationRule)

    ''' <summary>
    ''' Reads one NotificationRule by RuleID.
    ''' </summary>
    <OperationContract>
    Function GetWFEmailRuleView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As NotificationRule

    ''' <summary>
    ''' Returns an Integer for a new e-mail rule.
    ''' </summary>
    <OperationContract>
    Function GetNewWFEmailRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the NotificationRule view rather than an entity.
    ''' </summary>
    <OperationContract>
    Sub InsertWFEmailRule(ByVal WFEmailRuleView As NotificationRule)

    ''' <summary>
    ''' Update counterpart of InsertWFEmailRule, with the same view type.
    ''' </summary>
    <OperationContract>
    Sub UpdateWFEmailRule(ByVal WFEmailRuleView As NotificationRule)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract>
    Sub DeleteWFEmailRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Takes two NotificationRule views and no keys.
    ''' </summary>
    <OperationContract>
    Sub SwapWFEmailRules(ByVal FirstWFEmailRule As NotificationRule, ByVal SecondWFEmailRule As NotificationRule)

#End Region

#Region "Workflow System Notifications"

    ''' <summary>
    ''' Same NotificationRule view type as the e-mail rules, so the two lists are told apart only by
    ''' the operation that produced them.
    ''' </summary>
    <OperationContract>
    Function GetWFSystemNotificationRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of NotificationRule)

    ''' <summary>
    ''' Reads one system notification rule by RuleID.
    ''' </summary>
    <OperationContract>
    Function GetWFSystemNotificationRuleView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As NotificationRule

    ''' <summary>
    ''' Returns an Integer for a new system notification rule.
    ''' </summary>
    <OperationContract>
    Function GetNewWFSystemNotificationRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

    ''' <summary>
    ''' Takes the NotificationRule view.
    ''' </summary>
    <OperationContract>
    Sub InsertWFSystemNotificationRule(ByVal WFSystemNotificationRuleView As NotificationRule)

    ''' <summary>
    ''' Update counterpart of InsertWFSystemNotificationRule.
    ''' </summary>
    <OperationContract>
    Sub UpdateWFSystemNotificationRule(ByVal WFSystemNotificationRuleView As NotificationRule)

    ''' <summary>
    ''' Deletes by RuleID.
    ''' </summary>
    <OperationContract>
    Sub DeleteWFSystemNotificationRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Parameter names FirstWFEmailRule and SecondWFEmailRule are shared with SwapWFEmailRules; the
    ''' two operations differ only in name.
    ''' </summary>
    <OperationContract>
    Sub SwapWFSystemNotificationRules(ByVal FirstWFEmailRule As NotificationRule, ByVal SecondWFEmailRule As NotificationRule)

#End Region

#Region "Workflow Notification Rule"

    ''' <summary>
    ''' NotificationMethodID is a nullable Integer, so a caller can pass Nothing instead of a method
    ''' ID; what Nothing selects is decided by the implementation.
    ''' </summary>
    <OperationContract()>
    Function GetWFNotificationRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal NotificationMethodID As Integer?) As IQueryable(Of WFNotificationRule)

#End Region

#End Region

#Region "System Security"

    ''' <summary>
    ''' Roles are keyed by an Integer RoleID within the cluster and property; the legacy
    ''' GetRolesByClusterCode reads at cluster scope.
    ''' </summary>
    <OperationContract()>
    Function GetRoles(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Role)

    ''' <summary>
    ''' Reads one Role by RoleID.
    ''' </summary>
    <OperationContract()>
    Function GetRole(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RoleID As Integer) As Role

    ''' <summary>
    ''' Takes the whole Role ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertRole(ByVal Role As Role)

    ''' <summary>
    ''' Update counterpart of InsertRole.
    ''' </summary>
    <OperationContract()>
    Sub UpdateRole(ByVal Role As Role)

    ''' <summary>
    ''' Deletes by RoleID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteRole(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RoleID As Integer)

    ''' <summary>
    ''' Permission groups are keyed by an Integer GroupID; the employee authorization operations
    ''' below take a GroupID of the same type.
    ''' </summary>
    <OperationContract()>
    Function GetPermissionGroups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PermissionGroup)

    ''' <summary>
    ''' Reads one PermissionGroup by GroupID.
    ''' </summary>
    <OperationContract()>
    Function GetPermissionGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GroupID As Integer) As PermissionGroup

    ''' <summary>
    ''' Takes the whole PermissionGroup ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertPermissionGroup(ByVal PermissionGroup As PermissionGroup)

    ''' <summary>
    ''' Update counterpart of InsertPermissionGroup.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePermissionGroup(ByVal PermissionGroup As PermissionGroup)

    ''' <summary>
    ''' Deletes by GroupID.
    ''' </summary>
    <OperationContract()>
    Sub DeletePermissionGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GroupID As Integer)

    ''' <summary>
    ''' Users are scoped by ClusterCode alone and keyed by an Integer UserID.
    ''' </summary>
    <OperationContract()>
    Function GetUsers(ByVal ClusterCode As String) As IQueryable(Of User)

    ''' <summary>
    ''' Reads one User by cluster and UserID.
    ''' </summary>
    <OperationContract()>
    Function GetUser(ByVal ClusterCode As String, ByVal UserID As Integer) As User

    ''' <summary>
    ''' Finds a User by its String LoginName within the cluster instead of by ID.
    ''' </summary>
    <OperationContract()>
    Function GetUserByLoginName(ByVal ClusterCode As String, ByVal LoginName As String) As User

    ''' <summary>
    ''' Finds a User through an employee, which needs a PropertyCode, unlike the other user reads.
    ''' </summary>
    <OperationContract()>
    Function GetUserByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As User

    ''' <summary>
    ''' Takes two Integer IDs, the target UserID and the LoginUserID of the caller, and returns
    ''' UserProperty views.
    ''' </summary>
    <OperationContract()>
    Function GetUserPropertiesView(ByVal ClusterCode As String, ByVal UserID As Integer, ByVal LoginUserID As Integer) As List(Of Views.Setup.Security.UserProperty)

    ''' <summary>
    ''' Returns UserPropertyRole views for one user on one property.
    ''' </summary>
    <OperationContract()>
    Function GetUserPropertyRolesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Views.Setup.Security.UserPropertyRole)

    ''' <summary>
    ''' Returns UserEmployeeType views; GetUserEmployeeTypes below takes the same arguments and
    ''' returns the same type.
    ''' </summary>
    <OperationContract()>
    Function GetUserEmployeeTypesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Views.Setup.Security.UserEmployeeType)

    ''' <summary>
    ''' Returns UserAdminUnit views for one user on one property.
    ''' </summary>
    <OperationContract()>
    Function GetUserAdminUnitsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Views.Setup.Security.UserAdminUnit)

    ''' <summary>
    ''' Returns menu rights packed into a single String rather than a structured type;
    ''' GetUserPropertyMenuRightsByMenuIndex returns a MenuRights object for one menu.
    ''' </summary>
    <OperationContract()>
    Function GetUserPropertyMenuRightsString(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As String

    ''' <summary>
    ''' Returns flags as a String; GetUserFlags returns them as a structured UserFlags value.
    ''' </summary>
    <OperationContract()>
    Function GetUserPropertyFlagsString(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As String

    ''' <summary>
    ''' Structured counterpart of GetUserPropertyFlagsString.
    ''' </summary>
    <OperationContract()>
    Function GetUserFlags(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As Extensions.SystemViews.Rights.UserFlags

    ''' <summary>
    ''' Same arguments and element type as GetUserEmployeeTypesView; the two differ only in the
    ''' implementation.
    ''' </summary>
    <OperationContract()>
    Function GetUserEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Views.Setup.Security.UserEmployeeType)

    ''' <summary>
    ''' Takes an Integer MenuIndex and returns MenuRights for that one menu.
    ''' </summary>
    <OperationContract()>
    Function GetUserPropertyMenuRightsByMenuIndex(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal MenuIndex As Integer) As Extensions.SystemViews.Rights.MenuRights

    ''' <summary>
    ''' A Sub with no ByRef arguments, so the only result a WCF client receives is a normal
    ''' completion or a fault. The password arrives as a plain String parameter.
    ''' </summary>
    <OperationContract()>
    Sub ValidateUserForLogin(ByVal ClusterCode As String, ByVal LoginName As String, ByVal LoginPassword As String)

    ''' <summary>
    ''' Overload adding PropertyCode, exposed as ValidateUserForLogin2 because the two share a
    ''' method name.
    ''' </summary>
    <OperationContract(Name:="ValidateUserForLogin2")>
    Sub ValidateUserForLogin(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginName As String, ByVal LoginPassword As String)

    ''' <summary>
    ''' Takes the whole User ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertUser(ByVal User As User)

    ''' <summary>
    ''' Update counterpart of InsertUser.
    ''' </summary>
    <OperationContract()>
    Sub UpdateUser(ByVal User As User)

    ''' <summary>
    ''' Deletes by cluster and UserID, matching the key of GetUser.
    ''' </summary>
    <OperationContract()>
    Sub DeleteUser(ByVal ClusterCode As String, ByVal UserID As Integer)

    ''' <summary>
    ''' Takes the whole User entity even though only a login date is named, so every field of the
    ''' entity travels in the call.
    ''' </summary>
    <OperationContract()>
    Sub UpdateUserLastLoginDate(ByVal User As User)

    ''' <summary>
    ''' Returns Security.Employee.MainDetails views for one property, the type
    ''' UpdateEmployeeSecurityMainDetails takes.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesSecurityMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.Employee.MainDetails)

    ''' <summary>
    ''' Returns AuthorizedEmployee.MainDetails views, a different MainDetails type from the
    ''' Security.Employee one above.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeesFromOtherPropertiesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.MainDetails)

    ''' <summary>
    ''' Takes one Security.Employee.MainDetails view and no separate keys.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeSecurityMainDetails(ByVal EmployeeSecurityMainDetailsView As Views.Setup.Security.Employee.MainDetails)

    ''' <summary>
    ''' Takes the keys and GroupID as separate arguments; the overloads named
    ''' UpdateAuthorizedEmployeeMainDetails2 and 3 take a view instead.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAuthorizedEmployeeMainDetails(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal AuthorizedOnPropertyCode As String, ByVal GroupID As Integer)

    ''' <summary>
    ''' Takes a list of String employee numbers and returns MainDetails views, so results come back
    ''' in the reply rather than through ByRef arguments.
    ''' </summary>
    <OperationContract()>
    Function ResetEmployeesPasswords(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeesNumbers As List(Of String)) As List(Of Views.Setup.Security.Employee.MainDetails)

    ''' <summary>
    ''' Takes the same key shape as ResetEmployeesPasswords but returns nothing.
    ''' </summary>
    <OperationContract()>
    Sub UnBlockEmployeesPassword(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeesNumbers As List(Of String))

    ''' <summary>
    ''' Authorizes a list of employees from EmployeePropertyCode on AuthorizedOnPropertyCode under
    ''' one GroupID; every employee in the list gets the same group.
    ''' </summary>
    <OperationContract()>
    Sub AuthorizeEmployees(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumbers As List(Of String), ByVal AuthorizedOnPropertyCode As String, ByVal GroupID As Integer)

    ''' <summary>
    ''' Takes EmployeeProfile.BasicDetails rows and a target property, with no ClusterCode, so the
    ''' cluster must come from the rows.
    ''' </summary>
    <OperationContract()>
    Sub UnAuthorizeEmployees(ByVal Employees As List(Of Views.HR.EmployeeProfile.BasicDetails), ByVal AuthorizedOnPropertyCode As String)

    ''' <summary>
    ''' Returns a Boolean for one employee within the cluster and property.
    ''' </summary>
    <OperationContract>
    Function IsAuthorizedEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' Takes both PropertyCode and EmployeePropertyCode; the legacy GetNonAuthorizedEmployees2
    ''' takes only the first two keys.
    ''' </summary>
    <OperationContract()>
    Function GetNonAuthorizedEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns AuthorizedEmployee.MainDetails views for one property.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.MainDetails)

    ''' <summary>
    ''' Reads one employee's view by four keys; the legacy overload
    ''' GetAuthorizedEmployeeMainDetailsView2 omits EmployeePropertyCode.
    ''' </summary>
    <OperationContract>
    Function GetAuthorizedEmployeeMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String) As Views.Setup.Security.AuthorizedEmployee.MainDetails

    ''' <summary>
    ''' Same keys and element type as GetAuthorizedEmployeesMainDetailsView.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeesMainDetailsViewForPermissions(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.MainDetails)

    ''' <summary>
    ''' Takes the caller's LoginEmployeeNumber beside the target EmployeeNumber and returns
    ''' AuthorizedEmployee.Property views.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeePropertiesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoginEmployeeNumber As String) As List(Of Views.Setup.Security.AuthorizedEmployee.Property)

    ''' <summary>
    ''' Takes EmployeePropertyCode before EmployeeNumber and PropertyCode last, the order shared by
    ''' the employee rights reads that follow.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRightsView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As Views.Setup.Security.AuthorizedEmployee.Rights

    ''' <summary>
    ''' Returns AuthorizedEmployee.Role views, the element type UpdateEmployeePermissions and
    ''' UpdateAuthorizedEmployeePermissions take.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeeRolesView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.Role)

    ''' <summary>
    ''' Returns AuthorizedEmployee.EmployeeType views, the type UpdateAuthorizedEmployeePermissions
    ''' takes.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeeEmployeeTypesView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.EmployeeType)

    ''' <summary>
    ''' Returns AuthorizedEmployee.AdminUnit views, the type UpdateAuthorizedEmployeePermissions
    ''' takes.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeeAdminUnitsView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.AdminUnit)

    ''' <summary>
    ''' Employee counterpart of GetUserPropertyMenuRightsString, returning rights packed into a
    ''' String.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMenuRightsStringForLogin(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As String

    ''' <summary>
    ''' Employee counterpart of GetUserPropertyFlagsString.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeFlagsStringForLogin(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As String

    ''' <summary>
    ''' Structured counterpart of GetEmployeeFlagsStringForLogin, returning the same UserFlags type
    ''' as GetUserFlags.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeFlags(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As Extensions.SystemViews.Rights.UserFlags

    ''' <summary>
    ''' Same arguments and element type as GetAuthorizedEmployeeEmployeeTypesView.
    ''' </summary>
    <OperationContract()>
    Function GetAuthorizedEmployeeLinkedEmployeeTypesView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.EmployeeType)

    ''' <summary>
    ''' Employee counterpart of GetUserPropertyMenuRightsByMenuIndex.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMenuRightsByMenuIndex(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String, ByVal MenuIndex As Integer) As Extensions.SystemViews.Rights.MenuRights

    ''' <summary>
    ''' Takes PropertyCode before EmployeePropertyCode, unlike the rights reads above, and returns
    ''' Entities.EmployeeRole.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeActiveRoles(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.EmployeeRole)

    ''' <summary>
    ''' A Sub with no ByRef arguments, so a WCF client sees only a normal completion or a fault.
    ''' </summary>
    <OperationContract>
    Sub ValidateEmployeeForLogin(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String, ByVal LoginPassword As String)

    ''' <summary>
    ''' Takes the old and new passwords as plain Strings and returns nothing.
    ''' </summary>
    <OperationContract()>
    Sub ChangeEmployeePassword(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal OldPassword As String, ByVal NewPassword As String)

    ''' <summary>
    ''' Takes one MainDetails view; the legacy InsertAuthorizedEmployeeMainDetails2 also takes a
    ''' Property list.
    ''' </summary>
    <OperationContract()>
    Sub InsertAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails)

    ''' <summary>
    ''' Takes a Role list but no PropertyCode, unlike UpdateAuthorizedEmployeePermissions.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePermissions(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal Roles As List(Of Views.Setup.Security.AuthorizedEmployee.Role))

    ''' <summary>
    ''' Sends menu rights and flags as Strings, in the same form the String rights reads return,
    ''' together with role, employee type and admin unit lists.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAuthorizedEmployeePermissions(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String, ByVal MenuRights As String, ByVal Flags As String,
                                            ByVal Roles As List(Of Views.Setup.Security.AuthorizedEmployee.Role), ByVal EmployeeTypes As List(Of Views.Setup.Security.AuthorizedEmployee.EmployeeType),
                                            ByVal AdminUnits As List(Of Views.Setup.Security.AuthorizedEmployee.AdminUnit))

    ''' <summary>
    ''' Deletes by four keys; the legacy DeleteAuthorizedEmployee2 omits PropertyCode.
    ''' </summary>
    <OperationContract>
    Sub DeleteAuthorizedEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String)

    ''' <summary>
    ''' View-based overload exposed as UpdateAuthorizedEmployeeMainDetails2 so it does not clash
    ''' with the key-based one.
    ''' </summary>
    <OperationContract(Name:="UpdateAuthorizedEmployeeMainDetails2")>
    Sub UpdateAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails)

#End Region

#Region "System Views"

    ''' <summary>
    ''' Returns BloodType records for one cluster.
    ''' </summary>
    <OperationContract()>
    Function GetBloodTypes(ByVal ClusterCode As String) As IQueryable(Of BloodType)

    ''' <summary>
    ''' Returns every BOVouchType for the cluster.
    ''' </summary>
    <OperationContract()>
    Function GetBOVouchTypes(ByVal ClusterCode As String) As IQueryable(Of BOVouchType)

    ''' <summary>
    ''' Adds PropertyCode to the voucher type read.
    ''' </summary>
    <OperationContract>
    Function GetUsedBOVouchTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVouchType)

    ''' <summary>
    ''' Same keys and element type as GetUsedBOVouchTypes; the Statestical spelling is part of the
    ''' wire name.
    ''' </summary>
    <OperationContract>
    Function GetBOStatesticalVoucherTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVouchType)

    ''' <summary>
    ''' Returns Country records for one cluster; the legacy GetCountries2 takes no arguments.
    ''' </summary>
    <OperationContract()>
    Function GetCountries(ByVal ClusterCode As String) As IQueryable(Of Country)

    ''' <summary>
    ''' Reads one Country by cluster and CountryCode.
    ''' </summary>
    <OperationContract()>
    Function GetCountry(ByVal ClusterCode As String, ByVal CountryCode As String) As Country

    ''' <summary>
    ''' Returns Currency records for one cluster; the legacy GetCurrencies2 takes no arguments.
    ''' </summary>
    <OperationContract()>
    Function GetCurrencies(ByVal ClusterCode As String) As IQueryable(Of Currency)

    ''' <summary>
    ''' Reads one Currency by cluster and CurrencyCode.
    ''' </summary>
    <OperationContract()>
    Function GetCurrency(ByVal ClusterCode As String, ByVal CurrencyCode As String) As Currency

    ''' <summary>
    ''' Returns DependantRelation records.
    ''' </summary>
    <OperationContract()>
    Function GetDependantRelations(ByVal ClusterCode As String) As IQueryable(Of DependantRelation)

    ''' <summary>
    ''' Returns DependantType records.
    ''' </summary>
    <OperationContract()>
    Function GetDependantTypes(ByVal ClusterCode As String) As IQueryable(Of DependantType)

    ''' <summary>
    ''' Returns Gender records, whose codes feed GetUsedVacationTypesByGender.
    ''' </summary>
    <OperationContract()>
    Function GetGenders(ByVal ClusterCode As String) As IQueryable(Of Gender)

    ''' <summary>
    ''' Returns MaritalState records.
    ''' </summary>
    <OperationContract()>
    Function GetMaritalStates(ByVal ClusterCode As String) As IQueryable(Of MaritalState)

    ''' <summary>
    ''' Reads one MaritalState by its code.
    ''' </summary>
    <OperationContract()>
    Function GetMaritalState(ByVal ClusterCode As String, ByVal MaritalStateCode As String) As MaritalState

    ''' <summary>
    ''' Same element type as GetMaritalStates over the same cluster key.
    ''' </summary>
    <OperationContract()>
    Function GetContractMaritalStates(ByVal ClusterCode As String) As IQueryable(Of MaritalState)

    ''' <summary>
    ''' Returns MonthDaysMode records.
    ''' </summary>
    <OperationContract()>
    Function GetMonthDaysModes(ByVal ClusterCode As String) As IQueryable(Of MonthDaysMode)

    ''' <summary>
    ''' Returns PaymentDuration records, whose values can feed GetEmployeeTypesByPaymentDuration.
    ''' </summary>
    <OperationContract()>
    Function GetPaymentDurations(ByVal ClusterCode As String) As IQueryable(Of PaymentDuration)

    ''' <summary>
    ''' Returns PayrollCalculationMode records; GetCalculatedAmount takes a
    ''' Constants.PayrollCalculationModes enum rather than one of these records.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollCalculationModes(ByVal ClusterCode As String) As IQueryable(Of PayrollCalculationMode)

    ''' <summary>
    ''' Reads one SignificantAllowance by AllowanceKey at cluster scope.
    ''' </summary>
    <OperationContract()>
    Function GetSignificantAllowance(ByVal ClusterCode As String, ByVal AllowanceKey As String) As SignificantAllowance

    ''' <summary>
    ''' Reads one SignificantDeduction by DeductionKey at cluster scope.
    ''' </summary>
    <OperationContract()>
    Function GetSignificantDeduction(ByVal ClusterCode As String, ByVal DeductionKey As String) As SignificantDeduction

    ''' <summary>
    ''' Returns TKShiftMode records.
    ''' </summary>
    <OperationContract()>
    Function GetShiftModes(ByVal ClusterCode As String) As IQueryable(Of TKShiftMode)

    ''' <summary>
    ''' Returns VacationCostMode records.
    ''' </summary>
    <OperationContract()>
    Function GetVacationCostModes(ByVal ClusterCode As String) As IQueryable(Of VacationCostMode)

    ''' <summary>
    ''' Returns WFRequestActor records.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestActors(ByVal ClusterCode As String) As IQueryable(Of WFRequestActor)

    ''' <summary>
    ''' Returns WFRequestIndirectActor records.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestIndirectActors(ByVal ClusterCode As String) As IQueryable(Of WFRequestIndirectActor)

    ''' <summary>
    ''' Reads one indirect actor by an Integer ID.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestIndirectActor(ByVal ClusterCode As String, ByVal IndirectActorID As Integer) As WFRequestIndirectActor

    ''' <summary>
    ''' Returns a single DBSchema for the cluster.
    ''' </summary>
    <OperationContract()>
    Function GetDataBaseSchema(ByVal ClusterCode As String) As DBSchema

    ''' <summary>
    ''' Returns ExternalInterfaceType records; the outbound interface operations take an
    ''' InterfaceTypeCode.
    ''' </summary>
    <OperationContract()>
    Function GetOutboundInterfaceTypes(ByVal ClusterCode As String) As IQueryable(Of ExternalInterfaceType)

    ''' <summary>
    ''' Returns BOTCodeSource records.
    ''' </summary>
    <OperationContract>
    Function GetBOTCodeSources(ByVal ClusterCode As String) As IQueryable(Of BOTCodeSource)

    ''' <summary>
    ''' Returns every EventCategory for the cluster.
    ''' </summary>
    <OperationContract()>
    Function GetEventCategories(ByVal ClusterCode As String) As IQueryable(Of EventCategory)

    ''' <summary>
    ''' Adds PropertyCode to the event category read.
    ''' </summary>
    <OperationContract()>
    Function GetUsedEventCategories(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventCategory)

    ''' <summary>
    ''' Returns WFRequestEventType records; PopulateWFRequestEventAndEmployeeNotifications takes an
    ''' EventTypeID.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestEventTypes(ByVal ClusterCode As String) As IQueryable(Of WFRequestEventType)

    ''' <summary>
    ''' Reads one event type by an Integer ID.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestEventType(ByVal ClusterCode As String, ByVal EventTypeID As Integer) As WFRequestEventType

    ''' <summary>
    ''' Request states are keyed by a String StateCode.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestStates(ByVal ClusterCode As String) As IQueryable(Of WFRequestState)

    ''' <summary>
    ''' Reads one WFRequestState by StateCode.
    ''' </summary>
    <OperationContract()>
    Function GetWFRequestState(ByVal ClusterCode As String, ByVal StateCode As String) As WFRequestState

    ''' <summary>
    ''' The Reqeust spelling is part of the wire name.
    ''' </summary>
    <OperationContract()>
    Function GetWFReqeustTypes(ByVal ClusterCode As String) As IQueryable(Of WFRequestType)

    ''' <summary>
    ''' Reads one WFRequestType by Integer ID, also with the Reqeust spelling.
    ''' </summary>
    <OperationContract()>
    Function GetWFReqeustType(ByVal ClusterCode As String, ByVal RequestTypeID As Integer) As WFRequestType

    ''' <summary>
    ''' Returns ServiceYearsType rows from SystemViews.
    ''' </summary>
    <OperationContract()>
    Function GetServiceYearsTypesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.ServiceYearsType)

    ''' <summary>
    ''' Returns TextEncodingType rows from SystemViews.
    ''' </summary>
    <OperationContract()>
    Function GetTextEncodingTypesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.TextEncodingType)

    ''' <summary>
    ''' Returns CalendarType rows for one cluster.
    ''' </summary>
    <OperationContract()>
    Function GetCalendarTypesView(ByVal ClusterCode As String) As List(Of CalendarType)

    ''' <summary>
    ''' IncludeRecruited is a plain Boolean, so the caller must choose explicitly between the two
    ''' selections.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeStates(ByVal ClusterCode As String, ByVal IncludeRecruited As Boolean) As IQueryable(Of EmployeeState)

    ''' <summary>
    ''' Returns TKDeviceType records.
    ''' </summary>
    <OperationContract()>
    Function GetTKDeviceTypes(ByVal ClusterCode As String) As IQueryable(Of TKDeviceType)

    ''' <summary>
    ''' Returns Designation records.
    ''' </summary>
    <OperationContract()>
    Function GetDesignations(ByVal ClusterCode As String) As IQueryable(Of Designation)

    ''' <summary>
    ''' Reads one Designation by Integer ID.
    ''' </summary>
    <OperationContract()>
    Function GetDesignation(ByVal ClusterCode As String, ByVal DesignationID As Integer) As Designation

    ''' <summary>
    ''' Returns NotificationMethod records, whose IDs can feed GetWFNotificationRules.
    ''' </summary>
    <OperationContract()>
    Function GetNotificationMethods(ByVal ClusterCode As String) As IQueryable(Of NotificationMethod)

    ''' <summary>
    ''' Reads one NotificationMethod by Integer ID.
    ''' </summary>
    <OperationContract()>
    Function GetNotificationMethod(ByVal ClusterCode As String, ByVal NotificationMethodID As Integer) As NotificationMethod

    ''' <summary>
    ''' Filters system collections by an Integer CollectionTypeID.
    ''' </summary>
    <OperationContract()>
    Function GetSystemCollectionsByCollectionType(ByVal ClusterCode As String, ByVal CollectionTypeID As Integer) As IQueryable(Of SystemCollection)

    ''' <summary>
    ''' Reads one SystemCollection by Integer CollectionID.
    ''' </summary>
    <OperationContract()>
    Function GetSystemCollection(ByVal ClusterCode As String, ByVal CollectionID As Integer) As SystemCollection

    ''' <summary>
    ''' Takes the whole SystemCollection ByVal.
    ''' </summary>
    <OperationContract()>
    Sub InsertSystemCollection(ByVal SystemCollection As SystemCollection)

    ''' <summary>
    ''' Update counterpart of InsertSystemCollection.
    ''' </summary>
    <OperationContract()>
    Sub UpdateSystemCollection(ByVal SystemCollection As SystemCollection)

    ''' <summary>
    ''' Deletes by passing the whole entity rather than its keys, unlike most deletes in this
    ''' contract.
    ''' </summary>
    <OperationContract()>
    Sub DeleteSystemCollection(ByVal SystemCollection As SystemCollection)

    ''' <summary>
    ''' Returns admin units with their system collections as Item_Collection rows.
    ''' </summary>
    <OperationContract>
    Function GetAdminUnitsWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Same Item_Collection shape for employee types.
    ''' </summary>
    <OperationContract>
    Function GetEmployeeTypesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Same Item_Collection shape for grades.
    ''' </summary>
    <OperationContract>
    Function GetGradesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Same Item_Collection shape for occupations.
    ''' </summary>
    <OperationContract>
    Function GetOccupationsWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Same Item_Collection shape for roles.
    ''' </summary>
    <OperationContract>
    Function GetRolesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Cluster-scoped Item_Collection rows for request actors.
    ''' </summary>
    <OperationContract>
    Function GetWFRequestActorsWithSystemCollections(ByVal ClusterCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Same Item_Collection shape for vacation types.
    ''' </summary>
    <OperationContract>
    Function GetVacationTypesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Has no OperationContract, so clients cannot call it over WCF, unlike the other
    ''' WithSystemCollections reads; implementing classes must still provide it.
    ''' </summary>
    Function GetWFRequestIndirectActorsWithSystemCollections(ByVal ClusterCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' Same Item_Collection shape for employees within one property.
    ''' </summary>
    <OperationContract>
    Function GetEmployeesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection)

    ''' <summary>
    ''' The nullable StartDate, EndDate and TimeStamp let a caller leave any of them as Nothing. The
    ''' four list filters are String lists. DateFormat and DateTimeFormat travel as Strings
    ''' alongside PayMonth and FieldName.
    ''' </summary>
    <OperationContract>
    Function GetAuditLogView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AuditLogMode As Extensions.Constants.AuditLogModes, ByVal StartDate As Date?, ByVal EndDate As Date?,
                             ByVal TablesList As List(Of String), ByVal EmployeeNumberList As List(Of String), ByVal ActionTypeList As List(Of String), ByVal LoginNameList As List(Of String),
                             ByVal FieldName As String, ByVal TimeStamp As Date?, ByVal PayMonth As String, ByVal DateFormat As String, ByVal DateTimeFormat As String) As List(Of Views.Setup.General.AuditLog)

#End Region

#Region "Scouter"

    ''' <summary>
    ''' Returns the ScouterSetup entity; the view read below returns
    ''' Views.Setup.Scouter.ScouterSetup.
    ''' </summary>
    <OperationContract()>
    Function GetScouterSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ScouterSetup

    ''' <summary>
    ''' Returns the view form that UpdateScouterSetup accepts.
    ''' </summary>
    <OperationContract()>
    Function GetScouterSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Scouter.ScouterSetup

    ''' <summary>
    ''' Takes the view rather than the entity.
    ''' </summary>
    <OperationContract()>
    Sub UpdateScouterSetup(ByVal ScouterSetupView As Views.Setup.Scouter.ScouterSetup)

    ''' <summary>
    ''' Leave types are cluster-scoped and keyed by an Integer LeaveTypeID.
    ''' </summary>
    <OperationContract()>
    Function GetScouterLeaveTypesView(ByVal ClusterCode As String) As List(Of Views.Setup.Scouter.LeaveType)

    ''' <summary>
    ''' Reads one LeaveType view by ID.
    ''' </summary>
    <OperationContract()>
    Function GetScouterLeaveTypeView(ByVal ClusterCode As String, ByVal LeaveTypeID As Integer) As Views.Setup.Scouter.LeaveType

    ''' <summary>
    ''' Takes the LeaveType view rather than an entity.
    ''' </summary>
    <OperationContract()>
    Sub InsertScouterLeaveType(ByVal ScouterLeaveTypeView As Views.Setup.Scouter.LeaveType)

    ''' <summary>
    ''' Update counterpart of InsertScouterLeaveType.
    ''' </summary>
    <OperationContract()>
    Sub UpdateScouterLeaveType(ByVal ScouterLeaveTypeView As Views.Setup.Scouter.LeaveType)

    ''' <summary>
    ''' Deletes by cluster and LeaveTypeID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteScouterLeaveType(ByVal ClusterCode As String, ByVal LeaveTypeID As Integer)

    ''' <summary>
    ''' Returns TKLocation entities for one cluster; the views below wrap the same locations.
    ''' </summary>
    <OperationContract>
    Function GetTKLocations(ByVal ClusterCode As String) As IQueryable(Of TKLocation)

    ''' <summary>
    ''' Reads one TKLocation entity by an Integer LocationID.
    ''' </summary>
    <OperationContract>
    Function GetTKLocation(ByVal ClusterCode As String, ByVal LocationID As Integer) As TKLocation

    ''' <summary>
    ''' Returns Location views, the type the insert and update take.
    ''' </summary>
    <OperationContract>
    Function GetTimekeepingLocationsView(ByVal ClusterCode As String) As List(Of Views.Setup.Scouter.Location)

    ''' <summary>
    ''' Reads one Location view by LocationID.
    ''' </summary>
    <OperationContract>
    Function GetTimekeepingLocationView(ByVal ClusterCode As String, ByVal LocationID As Integer) As Views.Setup.Scouter.Location

    ''' <summary>
    ''' Returns the location properties list that the insert and update take as their second
    ''' argument.
    ''' </summary>
    <OperationContract>
    Function GetTimekeepingLocationPropertiesView(ByVal ClusterCode As String, ByVal LocationID As Integer) As List(Of Views.Setup.Scouter.LocationProperty)

    ''' <summary>
    ''' Returns the auto post times list that the insert and update take as their third argument.
    ''' </summary>
    <OperationContract>
    Function GetTimekeepingLocationAutoPostTimesView(ByVal ClusterCode As String, ByVal LocationID As Integer) As List(Of Views.Setup.Scouter.LocationAutoPostTime)

    ''' <summary>
    ''' Sends a location with its property and auto post time lists in one call.
    ''' </summary>
    <OperationContract>
    Sub InsertTimekeepingLocation(ByVal LocationView As Views.Setup.Scouter.Location,
                                  ByVal LocationPropertiesView As List(Of Views.Setup.Scouter.LocationProperty),
                                  ByVal LocationAutoPostimesView As List(Of Views.Setup.Scouter.LocationAutoPostTime))

    ''' <summary>
    ''' Same three-part payload as InsertTimekeepingLocation.
    ''' </summary>
    <OperationContract>
    Sub UpdateTimekeepingLocation(ByVal LocationView As Views.Setup.Scouter.Location,
                                  ByVal LocationPropertiesView As List(Of Views.Setup.Scouter.LocationProperty),
                                  ByVal LocationAutoPostimesView As List(Of Views.Setup.Scouter.LocationAutoPostTime))

    ''' <summary>
    ''' Deletes by cluster and LocationID only.
    ''' </summary>
    <OperationContract>
    Sub DeleteTimekeepingLocation(ByVal ClusterCode As String, ByVal LocationID As Integer)

    ''' <summary>
    ''' Devices are cluster-scoped and keyed by an Integer DeviceNumber.
    ''' </summary>
    <OperationContract>
    Function GetTimeKeepingDevicesView(ByVal ClusterCode As String) As List(Of Views.Setup.Scouter.Device)

    ''' <summary>
    ''' Reads one Device view by DeviceNumber.
    ''' </summary>
    <OperationContract>
    Function GetTimeKeepingDeviceView(ByVal ClusterCode As String, ByVal DeviceNumber As Integer) As Views.Setup.Scouter.Device

    ''' <summary>
    ''' Takes a PropertyCode although devices themselves are cluster-scoped.
    ''' </summary>
    <OperationContract>
    Function GetTimeKeepingDeviceExcludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeviceNumber As Integer) As List(Of Views.Setup.Scouter.DeviceEmployee)

    ''' <summary>
    ''' Same keys and row type as the excluded read.
    ''' </summary>
    <OperationContract>
    Function GetTimeKeepingDeviceIncludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeviceNumber As Integer) As List(Of Views.Setup.Scouter.DeviceEmployee)

    ''' <summary>
    ''' ForEntry has no ByVal keyword but is still passed by value; the device type is given as a
    ''' String code.
    ''' </summary>
    <OperationContract()>
    Function GetTimeKeepingDeviceDirections(ByVal ClusterCode As String, ByVal DeviceTypeCode As String, ForEntry As Boolean) As IQueryable(Of TKDirection)

    ''' <summary>
    ''' Returns DeviceLeaveKey views, the third argument of the insert and update.
    ''' </summary>
    <OperationContract>
    Function GetTimeKeepingDeviceLeaveKeysView(ByVal ClusterCode As String, ByVal DeviceNumber As Integer) As List(Of Views.Setup.Scouter.DeviceLeaveKey)

    ''' <summary>
    ''' Returns TKDevice entities for one cluster.
    ''' </summary>
    <OperationContract()>
    Function GetTKDevices(ByVal ClusterCode As String) As IQueryable(Of TKDevice)

    ''' <summary>
    ''' Sends a device with one DeviceEmployee list and one leave key list; the excluded and
    ''' included reads both return DeviceEmployee rows, but only a single list goes in here.
    ''' </summary>
    <OperationContract>
    Sub InsertTimeKeepingDevice(ByVal DeviceView As Views.Setup.Scouter.Device,
                                ByVal DeviceEmployees As List(Of Views.Setup.Scouter.DeviceEmployee),
                                ByVal DeviceLeaveKeys As List(Of Views.Setup.Scouter.DeviceLeaveKey))

    ''' <summary>
    ''' Same three-part payload as InsertTimeKeepingDevice.
    ''' </summary>
    <OperationContract>
    Sub UpdateTimeKeepingDevice(ByVal DeviceView As Views.Setup.Scouter.Device,
                                ByVal DeviceEmployees As List(Of Views.Setup.Scouter.DeviceEmployee),
                                ByVal DeviceLeaveKeys As List(Of Views.Setup.Scouter.DeviceLeaveKey))

    ''' <summary>
    ''' Deletes by cluster and DeviceNumber only.
    ''' </summary>
    <OperationContract>
    Sub DeleteTimeKeepingDevice(ByVal ClusterCode As String, ByVal DeviceNumber As Integer)

#End Region

#Region "External Interfaces"

    ''' <summary>
    ''' Returns Entities.ExternalInterface records, qualified to separate the entity from the
    ''' ExternalInterface views namespace.
    ''' </summary>
    <OperationContract()>
    Function GetBankExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.ExternalInterface)

    ''' <summary>
    ''' Returns Outbound.MainDetails views for one property.
    ''' </summary>
    <OperationContract()>
    Function GetOutboundInterfacesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.ExternalInterface.Outbound.MainDetails)

    ''' <summary>
    ''' Filters by a String InterfaceTypeCode, the code type returned by GetOutboundInterfaceTypes.
    ''' </summary>
    <OperationContract()>
    Function GetOutboundInterfacesMainDetailsViewByInterfaceType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceTypeCode As String) As List(Of Views.Setup.ExternalInterface.Outbound.MainDetails)

    ''' <summary>
    ''' Reads one interface view by a String InterfaceCode.
    ''' </summary>
    <OperationContract()>
    Function GetOutboundInterfaceMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) As Views.Setup.ExternalInterface.Outbound.MainDetails

    ''' <summary>
    ''' Returns the interface's Line views, the element type UpdateOutboundInterfaceLines takes.
    ''' </summary>
    <OperationContract()>
    Function GetOutboundInterfaceLinesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) As List(Of Views.Setup.ExternalInterface.Outbound.Line)

    ''' <summary>
    ''' Returns a String rather than a file.
    ''' </summary>
    <OperationContract()>
    Function GetPreviewOutboundInterfaceText(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) As String

    ''' <summary>
    ''' Takes the MainDetails view.
    ''' </summary>
    <OperationContract>
    Sub InsertOutboundInterfaceMainDetails(ByVal OutboundInterfaceMainDetailsView As Views.Setup.ExternalInterface.Outbound.MainDetails)

    ''' <summary>
    ''' Update counterpart of InsertOutboundInterfaceMainDetails.
    ''' </summary>
    <OperationContract>
    Sub UpdateOutboundInterfaceMainDetails(ByVal OutboundInterfaceMainDetailsView As Views.Setup.ExternalInterface.Outbound.MainDetails)

    ''' <summary>
    ''' Replaces lines through a list, while the single-line insert, update and delete below act on
    ''' one line each.
    ''' </summary>
    <OperationContract>
    Sub UpdateOutboundInterfaceLines(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal InterfaceLines As List(Of Views.Setup.ExternalInterface.Outbound.Line))

    ''' <summary>
    ''' Deletes by InterfaceCode.
    ''' </summary>
    <OperationContract>
    Sub DeleteOutboundInterface(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String)

    ''' <summary>
    ''' Takes PropertyCode; the legacy GetOutboundInterfaceDataSources2 omits it.
    ''' </summary>
    <OperationContract()>
    Function GetOutboundInterfaceDataSources(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceTypeCode As String) As List(Of Views.Setup.General.TemplateDataSource)

    ''' <summary>
    ''' Acts on one Line view within the interface named by the keys.
    ''' </summary>
    <OperationContract()>
    Sub UpdateOutboundInterfaceLine(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal InterfaceLine As Views.Setup.ExternalInterface.Outbound.Line)

    ''' <summary>
    ''' Single-line insert within the interface named by the keys.
    ''' </summary>
    <OperationContract()>
    Sub InsertOutboundInterfaceLine(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal InterfaceLine As Views.Setup.ExternalInterface.Outbound.Line)

    ''' <summary>
    ''' A line is identified by an Integer LinePosition together with a String LineType.
    ''' </summary>
    <OperationContract()>
    Sub DeleteOutboundInterfaceLine(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal LinePosition As Integer, ByVal LineType As String)

    ''' <summary>
    ''' Positions are requested per LineType, matching the LinePosition and LineType pair used by
    ''' the delete.
    ''' </summary>
    <OperationContract()>
    Function GetNewLinePosition(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal LineType As String) As Integer

    ''' <summary>
    ''' Returns InterfaceLineType rows from SystemViews.
    ''' </summary>
    <OperationContract()>
    Function GetInterfaceLineTypes(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.InterfaceLineType)

    ''' <summary>
    ''' Takes no arguments and returns a String.
    ''' </summary>
    <OperationContract()>
    Function GetBankExternalInterface() As String

    ''' <summary>
    ''' Every argument is a String, including PayMonth and Banks, and nothing is returned, so any
    ''' file is not carried back in the reply.
    ''' </summary>
    <OperationContract>
    Sub CreateBankExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal Banks As String, ByVal BankBranchCode As String, ByVal ReferenceNumber As String)

    ''' <summary>
    ''' Returns Entities.ExternalInterface records, like GetBankExternalInterfaces.
    ''' </summary>
    <OperationContract()>
    Function GetVoucherExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.ExternalInterface)

    ''' <summary>
    ''' Takes no arguments and returns a String.
    ''' </summary>
    <OperationContract()>
    Function GetVoucherCommandText() As String

    ''' <summary>
    ''' ExportInLocalCurrency and Append are plain Booleans and the call returns nothing.
    ''' </summary>
    <OperationContract>
    Sub CreateBOVoucherExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String,
                                             ByVal VoucherTypeCode As String, ByVal ExportInLocalCurrency As Boolean, ByVal Append As Boolean)

#End Region

#Region "Events"

    ''' <summary>
    ''' Returns EventType entities; the views below are the shape the writes accept.
    ''' </summary>
    <OperationContract>
    Function GetEventTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventType)

    ''' <summary>
    ''' Returns EventType views for one property.
    ''' </summary>
    <OperationContract>
    Function GetEventTypesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Events.EventType)

    ''' <summary>
    ''' Reads one EventType view by Integer ID.
    ''' </summary>
    <OperationContract>
    Function GetEventTypeView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventTypeID As Integer) As Views.Setup.Events.EventType

    ''' <summary>
    ''' Takes the view form.
    ''' </summary>
    <OperationContract>
    Sub InsertEventType(ByVal EventType As Views.Setup.Events.EventType)

    ''' <summary>
    ''' Update counterpart of InsertEventType.
    ''' </summary>
    <OperationContract>
    Sub UpdateEventType(ByVal EventType As Views.Setup.Events.EventType)

    ''' <summary>
    ''' Deletes by EventTypeID.
    ''' </summary>
    <OperationContract>
    Sub DeleteEventType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventTypeID As Integer)

    ''' <summary>
    ''' Returns EventRule entities for one property.
    ''' </summary>
    <OperationContract>
    Function GetEventRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventRule)

    ''' <summary>
    ''' Returns EventRule views.
    ''' </summary>
    <OperationContract>
    Function GetEventRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Events.EventRule)

    ''' <summary>
    ''' Reads one EventRule view by RuleID.
    ''' </summary>
    <OperationContract>
    Function GetEventRuleView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As Views.Setup.Events.EventRule

    ''' <summary>
    ''' Rule numbers are requested per EventCategoryID; the legacy GetNewEventRuleNumber2 omits it.
    ''' </summary>
    <OperationContract>
    Function GetNewEventRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer) As Integer

    ''' <summary>
    ''' Takes the EventRule view.
    ''' </summary>
    <OperationContract>
    Sub InsertEventRule(ByVal EventRule As Views.Setup.Events.EventRule)

    ''' <summary>
    ''' Update counterpart of InsertEventRule.
    ''' </summary>
    <OperationContract>
    Sub UpdateEventRule(ByVal EventRule As Views.Setup.Events.EventRule)

    ''' <summary>
    ''' Deletes by RuleID alone, without an EventCategoryID.
    ''' </summary>
    <OperationContract>
    Sub DeleteEventRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer)

    ''' <summary>
    ''' Returns every EventRuleNotification for the property.
    ''' </summary>
    <OperationContract>
    Function GetEventRuleNotificationsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventRuleNotification)

    ''' <summary>
    ''' Narrows notifications to one EventCategoryID and RuleID.
    ''' </summary>
    <OperationContract>
    Function GetEventRuleNotifications(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer, ByVal RuleID As Integer) As IQueryable(Of EventRuleNotification)

    ''' <summary>
    ''' View form of the read above under the same keys.
    ''' </summary>
    <OperationContract>
    Function GetEventRuleNotificationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer, ByVal RuleID As Integer) As List(Of Views.Setup.Events.EventRuleNotification)

    ''' <summary>
    ''' Reads one notification view by an Integer NotificationID without naming its rule.
    ''' </summary>
    <OperationContract>
    Function GetEventRuleNotificationView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal NotificationID As Integer) As Views.Setup.Events.EventRuleNotification

    ''' <summary>
    ''' Notification numbers are requested per category and rule.
    ''' </summary>
    <OperationContract>
    Function GetNewEventRuleNotificationNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer, ByVal RuleID As Integer) As Integer

    ''' <summary>
    ''' Takes the notification view.
    ''' </summary>
    <OperationContract>
    Sub InsertEventRuleNotification(ByVal Notification As Views.Setup.Events.EventRuleNotification)

    ''' <summary>
    ''' Update counterpart of InsertEventRuleNotification.
    ''' </summary>
    <OperationContract>
    Sub UpdateEventRuleNotification(ByVal Notification As Views.Setup.Events.EventRuleNotification)

    ''' <summary>
    ''' Deletes by NotificationID alone.
    ''' </summary>
    <OperationContract>
    Sub DeleteEventRuleNotification(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal NotificationID As Integer)

#End Region

#Region "Payroll Sheet"

    ''' <summary>
    ''' Builds a BasicDetails sheet view from an Employee entity and a String PayMonth; no cluster
    ''' or property keys are passed separately.
    ''' </summary>
    <OperationContract>
    Function CreateEmployeeSheetBasicDetailsView(ByVal Employee As Employee, ByVal PayMonth As String) As Payroll.Sheets.BasicDetails

#Region "Labor Sheet"

    ''' <summary>
    ''' Labor sheets are keyed per cluster, property and a String PayMonth.
    ''' </summary>
    <OperationContract>
    Function GetMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollLaborSheet)

    ''' <summary>
    ''' Narrows the labor sheet to one EmployeeNumber.
    ''' </summary>
    <OperationContract>
    Function GetMonthlyPayrollLaborSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayrollLaborSheet

    ''' <summary>
    ''' Takes three Decimals and no keys, so RegularHours, OffHours and HourlyRate are the only
    ''' inputs it receives.
    ''' </summary>
    <OperationContract>
    Function GetActualRegularPayForLaborSheet(ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal HourlyRate As Decimal) As Decimal

    ''' <summary>
    ''' Sends every sheet figure, including RegularPay, ExtraPay and TotalPay, as separate Decimals,
    ''' so the caller supplies the computed amounts along with the rates and hours.
    ''' </summary>
    <OperationContract>
    Sub InsertMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal,
                                       ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Same argument list as the insert.
    ''' </summary>
    <OperationContract>
    Sub UpdateMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal,
                                       ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean)

#End Region

#Region "Casual Sheet"

    ''' <summary>
    ''' Casual sheets are keyed per cluster, property and PayMonth.
    ''' </summary>
    <OperationContract>
    Function GetMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollCasualSheet)

    ''' <summary>
    ''' Narrows the casual sheet to one EmployeeNumber.
    ''' </summary>
    <OperationContract>
    Function GetMonthlyPayrollCasualSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayrollCasualSheet

    ''' <summary>
    ''' Takes RegularDays as a Decimal and returns a Decimal, without a PayMonth.
    ''' </summary>
    <OperationContract>
    Function GetCasualOffDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RegularDays As Decimal) As Decimal

    ''' <summary>
    ''' Takes three Decimals and no keys, like the labor sheet pay calculation.
    ''' </summary>
    <OperationContract>
    Function GetActualMonthlyBasisSalaryForCasualSheet(ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal DailyRate As Decimal) As Decimal

    ''' <summary>
    ''' Sends daily rate, days, salary and service charge figures as separate Decimals.
    ''' </summary>
    <OperationContract>
    Sub InsertMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal,
                                        ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Same argument list as the insert.
    ''' </summary>
    <OperationContract>
    Sub UpdateMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal,
                                        ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean)


#End Region

#End Region

#Region "Monthly Payroll"

    ''' <summary>
    ''' A Sub that hands back four Dates through ByRef parameters, which WCF returns to the client
    ''' in the reply; initial values passed in also travel to the service.
    ''' </summary>
    <OperationContract>
    Sub GetCalculatedMonthDates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByRef FirstDate As Date, ByRef LastDate As Date, ByRef StartDate As Date, ByRef EndDate As Date,
                                ByVal MonthCutOffDay As Integer, ByVal AutoAdjustVacationDaysAccordingToCalendarDays As Boolean)

    ''' <summary>
    ''' Takes only the keys and a Commit flag.
    ''' </summary>
    <OperationContract>
    Sub UpdateOpenPayrollMonthsVacationPeriodDates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes a TargetDate rather than a PayMonth and returns a PayrollMonth.
    ''' </summary>
    <OperationContract()>
    Function GetFakePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TargetDate As Date) As PayrollMonth

    ''' <summary>
    ''' Returns one PayrollMonth for the property.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth

    ''' <summary>
    ''' Returns one PayrollMonth for the property.
    ''' </summary>
    <OperationContract()>
    Function GetFirstPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth

    ''' <summary>
    ''' Takes PayrollMonth as a String with four explicit Dates, the same four that
    ''' GetCalculatedMonthDates returns through ByRef.
    ''' </summary>
    <OperationContract()>
    Sub CreateStartingPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayrollMonth As String, ByVal FirstDate As Date, ByVal LastDate As Date, ByVal StartDate As Date, ByVal EndDate As Date)

    ''' <summary>
    ''' Reads one PayrollMonth by its String PayMonth.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth

    ''' <summary>
    ''' Has no OperationContract, so it is not part of the WCF contract and clients cannot call it;
    ''' it keys on a Date rather than a PayMonth String.
    ''' </summary>
    Function GetPreviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth

    ''' <summary>
    ''' Returns one PayrollMonth for the property.
    ''' </summary>
    <OperationContract()>
    Function GetLastClosedPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth

    ''' <summary>
    ''' Returns a Double, while other amounts in this contract are Decimal.
    ''' </summary>
    <OperationContract()>
    Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double

    ''' <summary>
    ''' A Sub with no ByRef arguments, so a WCF client learns its outcome only as a normal
    ''' completion or a fault.
    ''' </summary>
    <OperationContract()>
    Sub ValidatePayrollMonthTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String)

    ''' <summary>
    ''' Returns PayrollMonth records as a query.
    ''' </summary>
    <OperationContract()>
    Function GetClosedPayrollMonths(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PayrollMonth)

    ''' <summary>
    ''' Returns a Boolean for one PayMonth.
    ''' </summary>
    <OperationContract()>
    Function IsFutureMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean

    ''' <summary>
    ''' Returns MonthlyPayroll records for one PayMonth.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyPayrolls(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayroll)

    ''' <summary>
    ''' Narrows to one EmployeeNumber.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayroll

    ''' <summary>
    ''' Takes PayMonth last; EmployeeIsBlocked2 below takes no PayMonth.
    ''' </summary>
    <OperationContract()>
    Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Boolean

    ''' <summary>
    ''' Takes the Employee entity rather than keys.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal Employee As Employee) As Boolean

    ''' <summary>
    ''' A calculation given all its inputs as arguments: mode, entitled days, original amount,
    ''' calendar days, payroll days, whether to round and to how many decimals. No cluster or
    ''' property key is passed.
    ''' </summary>
    <OperationContract()>
    Function GetCalculatedAmount(ByVal PayrollCalculationMode As Constants.PayrollCalculationModes, ByVal EntitledDays As Decimal, ByVal OriginalAmount As Decimal, ByVal MonthCalendarDays As Integer, ByVal MonthPayrollDays As Decimal, ByVal ApplyRounding As Boolean, ByVal RoundingDecimals As Integer) As Decimal

    ''' <summary>
    ''' Takes the four keys and a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub PrepareEmployeeMonthlyPayrollForSheets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)

#End Region

#Region "Organization"

    ''' <summary>
    ''' IncludeArchived is a plain Boolean, so the caller must choose explicitly.
    ''' </summary>
    <OperationContract>
    Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee)

    ''' <summary>
    ''' Reads one Employee by the three-part key.
    ''' </summary>
    <OperationContract()>
    Function GetEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Employee

    ''' <summary>
    ''' Returns Employee records for one property.
    ''' </summary>
    <OperationContract>
    Function GetBlockedEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Employee)

    ''' <summary>
    ''' Overload without PayMonth, exposed as EmployeeIsBlocked2 because the two share a method
    ''' name.
    ''' </summary>
    <OperationContract(Name:="EmployeeIsBlocked2")>
    Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' Builds a BasicDetails view from an Employee entity.
    ''' </summary>
    <OperationContract()>
    Function CreateEmployeeBasicView(ByVal Employee As Employee) As Views.HR.EmployeeProfile.BasicDetails

    ''' <summary>
    ''' Builds a SummarizedMainDetails view from an Employee entity.
    ''' </summary>
    <OperationContract()>
    Function CreateEmployeeSummarizedMainDetailsView(ByVal Employee As Employee) As Views.HR.EmployeeProfile.SummarizedMainDetails

#End Region

#Region "HR"

#Region "Transactions"

    ''' <summary>
    ''' Cluster-wide employee read with the same IncludeArchived choice as GetEmployees.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByClusterCode(ByVal ClusterCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee)

    ''' <summary>
    ''' Takes the caller's property and number beside the target PropertyCode.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesByLoginEmployeeNumber(ByVal ClusterCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal PropertyCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee)

    ''' <summary>
    ''' Takes two Dates and returns a Boolean; no employee is named.
    ''' </summary>
    <OperationContract>
    Function VacationViolatesCutOffPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationStartDate As Date, ByVal VacationEndDate As Date) As Boolean

#End Region

#End Region

#Region "Communication"

#Region "Work Flow"

    ''' <summary>
    ''' Takes the request, its signature and an EventTypeID, the two state codes of the change,
    ''' target and forwarding employees as entities, the sender by property code and number, and a
    ''' Commit flag.
    ''' </summary>
    <OperationContract>
    Sub PopulateWFRequestEventAndEmployeeNotifications(ByVal WFRequest As WFRequest, ByVal Signature As WFRequestSignature, ByVal EventTypeID As Integer,
                                                       ByVal ChangedRequestStateFrom As String, ByVal ChangedRequestStateTo As String, ByVal ToEmployee As Employee,
                                                       ByVal Commit As Boolean, ByVal FromEmployeePropertyCode As String, ByVal FromEmployeeNumber As String, ByVal ForwardFromEmployee As Employee)

    ''' <summary>
    ''' TargetDate and NotificationRemainderInterval are nullable, so a caller can omit either; the
    ''' Dates come back as a List.
    ''' </summary>
    <OperationContract>
    Function GetEmployeeNotificationRemainderDates(ByVal NotificationStartDate As Date, ByVal TargetDate As Date?, ByVal NotificationRemainderInterval As Integer?) As List(Of Date)

#End Region

#End Region

#Region "Report"

#Region "Custom Report"

    ''' <summary>
    ''' Cluster-scoped list of custom report views.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Filters by a Constants.ReportOrientation enum value.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportsViewByReportOrientation(ByVal ClusterCode As String, ByVal Orientation As Constants.ReportOrientation) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Filters by an Integer RequestTypeID.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportsViewByRequestType(ByVal ClusterCode As String, ByVal RequestTypeID As Integer) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Filters by an Integer TemplateReportIndex, the value InsertCustomReport takes.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportsViewByTemplateReportIndex(ByVal ClusterCode As String, ByVal TemplateReportIndex As Integer) As List(Of Views.Setup.Report.Custom.Report)

    ''' <summary>
    ''' Reads one report by ReportIndex rather than ReportID.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportViewByReportIndex(ByVal ClusterCode As String, ByVal ReportIndex As Integer) As Views.Setup.Report.Custom.Report

    ''' <summary>
    ''' Reads one report by ReportID, the key the update and delete use.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportView(ByVal ClusterCode As String, ByVal ReportID As Integer) As Views.Setup.Report.Custom.Report

    ''' <summary>
    ''' ReportMRT is sent as a Byte array, so the report travels as binary data in the message.
    ''' </summary>
    <OperationContract()>
    Sub InsertCustomReport(ByVal ClusterCode As String, ByVal ReportName As String, ByVal ReportMRT As Byte(), ByVal TemplateReportIndex As Integer)

    ''' <summary>
    ''' Takes ReportID with a new name and Byte array, but no TemplateReportIndex.
    ''' </summary>
    <OperationContract()>
    Sub UpdateCustomReport(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal ReportName As String, ByVal ReportMRT As Byte())

    ''' <summary>
    ''' Deletes by cluster and ReportID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteCustomReport(ByVal ClusterCode As String, ByVal ReportID As Integer)

    ''' <summary>
    ''' Returns ComputedField rows for one report.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportComputedFieldsView(ByVal ClusterCode As String, ByVal ReportID As Integer) As List(Of ComputedField)

    ''' <summary>
    ''' Computed fields are keyed by an Integer FieldID within a report.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportComputedFieldView(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldID As Integer) As ComputedField

    ''' <summary>
    ''' Takes PropertyCode beside the report ID, unlike the other custom report operations.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportComputedFieldDataSources(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ReportID As Integer) As List(Of Views.Setup.General.TemplateDataSource)

    ''' <summary>
    ''' Returns Field views for one report.
    ''' </summary>
    <OperationContract()>
    Function GetCustomReportFields(ByVal ClusterCode As String, ByVal ReportID As Integer) As List(Of Views.Setup.Report.Custom.Field)

    ''' <summary>
    ''' FieldPosition is a String while FieldID is an Integer; the expression travels as a String.
    ''' </summary>
    <OperationContract()>
    Sub InsertCustomReportComputedField(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldName As String, ByVal Expression As String, ByVal FieldPosition As String, ByVal Visible As Boolean)

    ''' <summary>
    ''' Same arguments as the insert plus the FieldID.
    ''' </summary>
    <OperationContract()>
    Sub UpdateCustomReportComputedField(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldID As Integer, ByVal FieldName As String, ByVal Expression As String, ByVal FieldPosition As String, ByVal Visible As Boolean)

    ''' <summary>
    ''' Deletes by the three-part key.
    ''' </summary>
    <OperationContract()>
    Sub DeleteCustomReportComputedField(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldID As Integer)

#End Region

#End Region

#Region "Training"

#Region "Setup"

    ''' <summary>
    ''' Training institutes are keyed by a String InstituteCode.
    ''' </summary>
    <OperationContract>
    Function GetTrainingInstitutesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.Institute)

    ''' <summary>
    ''' Reads one Institute view by InstituteCode.
    ''' </summary>
    <OperationContract>
    Function GetTrainingInstituteView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InstituteCode As String) As Views.Setup.Training.Institute

    ''' <summary>
    ''' Takes the Institute view rather than an entity.
    ''' </summary>
    <OperationContract>
    Sub InsertTrainingInstitute(ByVal InstituteView As Views.Setup.Training.Institute)

    ''' <summary>
    ''' Update counterpart of InsertTrainingInstitute.
    ''' </summary>
    <OperationContract>
    Sub UpdateTrainingInstitute(ByVal InstituteView As Views.Setup.Training.Institute)

    ''' <summary>
    ''' Deletes by InstituteCode.
    ''' </summary>
    <OperationContract>
    Sub DeleteTrainingInstitute(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InstituteCode As String)

    ''' <summary>
    ''' Overall evaluations are keyed by a String code.
    ''' </summary>
    <OperationContract>
    Function GetTrainingOverallEvaluationsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.OverallEvaluation)

    ''' <summary>
    ''' Reads one OverallEvaluation view.
    ''' </summary>
    <OperationContract>
    Function GetTrainingOverallEvaluationView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OverallEvaluationCode As String) As Views.Setup.Training.OverallEvaluation

    ''' <summary>
    ''' Takes the OverallEvaluation view.
    ''' </summary>
    <OperationContract>
    Sub InsertTrainingOverallEvaluation(ByVal OverallEvaluationView As Views.Setup.Training.OverallEvaluation)

    ''' <summary>
    ''' Update counterpart of InsertTrainingOverallEvaluation.
    ''' </summary>
    <OperationContract>
    Sub UpdateTrainingOverallEvaluation(ByVal OverallEvaluationView As Views.Setup.Training.OverallEvaluation)

    ''' <summary>
    ''' Deletes by OverallEvaluationCode.
    ''' </summary>
    <OperationContract>
    Sub DeleteTrainingOverallEvaluation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OverallEvaluationCode As String)

    ''' <summary>
    ''' Subjects are keyed by an Integer SubjectID, unlike the String codes of the other training
    ''' records.
    ''' </summary>
    <OperationContract>
    Function GetTrainingSubjectsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.Subject)

    ''' <summary>
    ''' Reads one Subject view by SubjectID.
    ''' </summary>
    <OperationContract>
    Function GetTrainingSubjectView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SubjectID As Integer) As Views.Setup.Training.Subject

    ''' <summary>
    ''' Takes the Subject view.
    ''' </summary>
    <OperationContract>
    Sub InsertTrainingSubject(ByVal SubjectView As Views.Setup.Training.Subject)

    ''' <summary>
    ''' Update counterpart of InsertTrainingSubject.
    ''' </summary>
    <OperationContract>
    Sub UpdateTrainingSubject(ByVal SubjectView As Views.Setup.Training.Subject)

    ''' <summary>
    ''' Deletes by SubjectID.
    ''' </summary>
    <OperationContract>
    Sub DeleteTrainingSubject(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SubjectID As Integer)

    ''' <summary>
    ''' Returns TRCostItem entities; the views below are the shape the writes take.
    ''' </summary>
    <OperationContract>
    Function GetTrainingCostItems(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TRCostItem)

    ''' <summary>
    ''' Returns CostItem views.
    ''' </summary>
    <OperationContract>
    Function GetTrainingCostItemsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.CostItem)

    ''' <summary>
    ''' Reads one CostItem view by ItemCode.
    ''' </summary>
    <OperationContract>
    Function GetTrainingCostItemView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ItemCode As String) As Views.Setup.Training.CostItem

    ''' <summary>
    ''' Takes the CostItem view.
    ''' </summary>
    <OperationContract>
    Sub InsertTrainingCostItem(ByVal CostItemView As Views.Setup.Training.CostItem)

    ''' <summary>
    ''' Update counterpart of InsertTrainingCostItem.
    ''' </summary>
    <OperationContract>
    Sub UpdateTrainingCostItem(ByVal CostItemView As Views.Setup.Training.CostItem)

    ''' <summary>
    ''' Deletes by ItemCode.
    ''' </summary>
    <OperationContract>
    Sub DeleteTrainingCostItem(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ItemCode As String)

    ''' <summary>
    ''' Course states are keyed by a String StateCode.
    ''' </summary>
    <OperationContract>
    Function GetTrainingCourseStatesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.CourseState)

    ''' <summary>
    ''' Reads one CourseState view.
    ''' </summary>
    <OperationContract>
    Function GetTrainingCourseStateView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StateCode As String) As Views.Setup.Training.CourseState

    ''' <summary>
    ''' Takes the CourseState view.
    ''' </summary>
    <OperationContract>
    Sub InsertTrainingCourseState(ByVal CourseStateView As Views.Setup.Training.CourseState)

    ''' <summary>
    ''' Update counterpart of InsertTrainingCourseState.
    ''' </summary>
    <OperationContract>
    Sub UpdateTrainingCourseState(ByVal CourseStateView As Views.Setup.Training.CourseState)

    ''' <summary>
    ''' Deletes by StateCode.
    ''' </summary>
    <OperationContract>
    Sub DeleteTrainingCourseState(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StateCode As String)

    ''' <summary>
    ''' Tutors are keyed by a String TutorCode.
    ''' </summary>
    <OperationContract>
    Function GetTrainingTutorsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.Tutor)

    ''' <summary>
    ''' Reads one Tutor view.
    ''' </summary>
    <OperationContract>
    Function GetTrainingTutorView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TutorCode As String) As Views.Setup.Training.Tutor

    ''' <summary>
    ''' Takes the Tutor view.
    ''' </summary>
    <OperationContract>
    Sub InsertTrainingTutor(ByVal TutorView As Views.Setup.Training.Tutor)

    ''' <summary>
    ''' Update counterpart of InsertTrainingTutor.
    ''' </summary>
    <OperationContract>
    Sub UpdateTrainingTutor(ByVal TutorView As Views.Setup.Training.Tutor)

    ''' <summary>
    ''' Deletes by TutorCode.
    ''' </summary>
    <OperationContract>
    Sub DeleteTrainingTutor(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TutorCode As String)

#End Region

#End Region

#Region "Batch"

    ''' <summary>
    ''' Entity overload of UpdateAgeGroup exposed as UpdateAgeGroup2, so it does not clash with the
    ''' key-and-AgeLimit version.
    ''' </summary>
    <OperationContract(Name:="UpdateAgeGroup2")>
    Sub UpdateAgeGroup(ByVal AgeGroup As AgeGroup)

    ''' <summary>
    ''' UnitOccupation is ByRef, so the updated entity is sent back to the client, and a Commit flag
    ''' is passed. The trailing underscore is an explicit line continuation.
    ''' </summary>
    <OperationContract()> _
    Sub UpdateUnitOccupation(ByRef UnitOccupation As UnitOccupation, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes only a Commit flag, like SaveChanges, so anything it saves must already be held by the
    ''' service instance.
    ''' </summary>
    <OperationContract()> _
    Sub SaveBatchGridChanges(ByVal Commit As Boolean)

#End Region

#Region "Legacy Methods : To Be Deleted After Conversion Is Done"

#Region "System Lexicon"

    ''' <summary>
    ''' Returns Entities.SystemLexicon records per cluster and language.
    ''' </summary>
    <OperationContract()>
    Function GetSystemLexicons(ByVal ClusterCode As String, ByVal LanguageCode As String) As IQueryable(Of Entities.SystemLexicon)

    ''' <summary>
    ''' LexiconID is a String here, while GetSystemLexiconItem takes an Integer.
    ''' </summary>
    <OperationContract()>
    Function GetSystemLexicon(ByVal ClusterCode As String, ByVal LanguageCode As String, ByVal LexiconID As String) As Entities.SystemLexicon

    ''' <summary>
    ''' Entity overload exposed as DeleteSystemLexicon2; the entity is ByRef, so it travels back to
    ''' the client.
    ''' </summary>
    <OperationContract(Name:="DeleteSystemLexicon2")>
    Sub DeleteSystemLexicon(ByRef SystemLexicon As Entities.SystemLexicon, ByVal Commit As Boolean)
#End Region

#Region "System Security"

    ''' <summary>
    ''' Cluster-scoped role read, while GetRoles also takes a PropertyCode.
    ''' </summary>
    <OperationContract()>
    Function GetRolesByClusterCode(ByVal ClusterCode As String) As IQueryable(Of Role)

#End Region

#Region "System Views"

    ''' <summary>
    ''' Parameterless overload exposed as GetCountries2.
    ''' </summary>
    <OperationContract(Name:="GetCountries2")>
    Function GetCountries() As IQueryable(Of Country)

    ''' <summary>
    ''' Overload taking only CountryCode, exposed as GetCountry2.
    ''' </summary>
    <OperationContract(Name:="GetCountry2")>
    Function GetCountry(ByVal CountryCode As String) As Country

    ''' <summary>
    ''' Takes ClusterCode like GetCountries but has its own method name, so it needs no alias.
    ''' </summary>
    <OperationContract()>
    Function GetCountriesByClusterCode(ByVal ClusterCode As String) As IQueryable(Of Country)

    ''' <summary>
    ''' Parameterless overload exposed as GetCurrencies2.
    ''' </summary>
    <OperationContract(Name:="GetCurrencies2")>
    Function GetCurrencies() As IQueryable(Of Currency)

    ''' <summary>
    ''' Overload taking only CurrencyCode, exposed as GetCurrency2.
    ''' </summary>
    <OperationContract(Name:="GetCurrency2")>
    Function GetCurrency(ByVal CurrencyCode As String) As Currency

#End Region

#Region "Employee Security"

    ''' <summary>
    ''' Adds a Property list to the single-view insert; exposed as
    ''' InsertAuthorizedEmployeeMainDetails2.
    ''' </summary>
    <OperationContract(Name:="InsertAuthorizedEmployeeMainDetails2")>
    Sub InsertAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails, ByVal PropertiesList As List(Of Views.Setup.Security.AuthorizedEmployee.Property))

    ''' <summary>
    ''' Third overload of UpdateAuthorizedEmployeeMainDetails, exposed as
    ''' UpdateAuthorizedEmployeeMainDetails3, adding a Property list.
    ''' </summary>
    <OperationContract(Name:="UpdateAuthorizedEmployeeMainDetails3")>
    Sub UpdateAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails, ByVal PropertiesList As List(Of Views.Setup.Security.AuthorizedEmployee.Property))

    ''' <summary>
    ''' Three-key overload exposed as DeleteAuthorizedEmployee2, without PropertyCode.
    ''' </summary>
    <OperationContract(Name:="DeleteAuthorizedEmployee2")>
    Sub DeleteAuthorizedEmployee(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String)

#End Region

#Region "BackOffice"

#Region "Allowance Mapping"

    ''' <summary>
    ''' Entity form of InsertBOAllowanceMapping, exposed as InsertBOAllowanceMapping2.
    ''' </summary>
    <OperationContract(Name:="InsertBOAllowanceMapping2")>
    Sub InsertBOAllowanceMapping(ByVal BOAllowanceMapping As BOAllowanceMapping)

    ''' <summary>
    ''' Entity form exposed as UpdateBOAllowanceMapping2.
    ''' </summary>
    <OperationContract(Name:="UpdateBOAllowanceMapping2")>
    Sub UpdateBOAllowanceMapping(ByVal BOAllowanceMapping As BOAllowanceMapping)

#End Region

#Region "Deduction Mapping"

    ''' <summary>
    ''' Entity form exposed as InsertBODeductionMapping2.
    ''' </summary>
    <OperationContract(Name:="InsertBODeductionMapping2")>
    Sub InsertBODeductionMapping(ByVal BODeductionMapping As BODeductionMapping)

    ''' <summary>
    ''' Entity form exposed as UpdateBODeductionMapping2.
    ''' </summary>
    <OperationContract(Name:="UpdateBODeductionMapping2")>
    Sub UpdateBODeductionMapping(ByVal BODeductionMapping As BODeductionMapping)

#End Region

#Region "Due Salary Mapping"

    ''' <summary>
    ''' Entity form exposed as InsertBODueSalaryMapping2.
    ''' </summary>
    <OperationContract(Name:="InsertBODueSalaryMapping2")>
    Sub InsertBODueSalaryMapping(ByVal BODueSalaryMapping As BODueSalaryMapping)

    ''' <summary>
    ''' Entity form exposed as UpdateBODueSalaryMapping2.
    ''' </summary>
    <OperationContract(Name:="UpdateBODueSalaryMapping2")>
    Sub UpdateBODueSalaryMapping(ByVal BODueSalaryMapping As BODueSalaryMapping)

#End Region

#Region "Indemnity Mapping"

    ''' <summary>
    ''' Entity form exposed as InsertBOIndemnityMapping2.
    ''' </summary>
    <OperationContract(Name:="InsertBOIndemnityMapping2")>
    Sub InsertBOIndemnityMapping(ByVal BOIndemnityMapping As BOIndemnityMapping)

    ''' <summary>
    ''' Entity form exposed as UpdateBOIndemnityMapping2.
    ''' </summary>
    <OperationContract(Name:="UpdateBOIndemnityMapping2")>
    Sub UpdateBOIndemnityMapping(ByVal BOIndemnityMapping As BOIndemnityMapping)

#End Region

#Region "Statistic Mapping"

    ''' <summary>
    ''' Entity form exposed as InsertBOStatisticMapping2.
    ''' </summary>
    <OperationContract(Name:="InsertBOStatisticMapping2")>
    Sub InsertBOStatisticMapping(ByVal BOStatisticMapping As BOStatisticMapping)

    ''' <summary>
    ''' Entity form exposed as UpdateBOStatisticMapping2.
    ''' </summary>
    <OperationContract(Name:="UpdateBOStatisticMapping2")>
    Sub UpdateBOStatisticMapping(ByVal BOStatisticMapping As BOStatisticMapping)

#End Region

#Region "Ticket Mapping"

    ''' <summary>
    ''' Entity form exposed as InsertBOTicketMapping2.
    ''' </summary>
    <OperationContract(Name:="InsertBOTicketMapping2")>
    Sub InsertBOTicketMapping(ByVal BOTicketMapping As BOTicketMapping)

    ''' <summary>
    ''' Entity form exposed as UpdateBOTicketMapping2.
    ''' </summary>
    <OperationContract(Name:="UpdateBOTicketMapping2")>
    Sub UpdateBOTicketMapping(ByVal BOTicketMapping As BOTicketMapping)

#End Region

#Region "Vacation Type Mapping"

    ''' <summary>
    ''' Entity form exposed as InsertBOVacationTypeMapping2.
    ''' </summary>
    <OperationContract(Name:="InsertBOVacationTypeMapping2")>
    Sub InsertBOVacationTypeMapping(ByVal BOVacationTypeMapping As BOVacationTypeMapping)

    ''' <summary>
    ''' Entity form exposed as UpdateBOVacationTypeMapping2.
    ''' </summary>
    <OperationContract(Name:="UpdateBOVacationTypeMapping2")>
    Sub UpdateBOVacationTypeMapping(ByVal BOVacationTypeMapping As BOVacationTypeMapping)

#End Region

#End Region

#Region "HRT"

    ''' <summary>
    ''' Two-key overload exposed as GetNonAuthorizedEmployees2, without EmployeePropertyCode.
    ''' </summary>
    <OperationContract(Name:="GetNonAuthorizedEmployees2")>
    Function GetNonAuthorizedEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails)

#End Region

#Region "Main"

    ''' <summary>
    ''' Entity overload exposed as UpdateMainSetup2.
    ''' </summary>
    <OperationContract(Name:="UpdateMainSetup2")>
    Sub UpdateMainSetup(ByVal MainSetup As MainSetup)

#End Region

#Region "Organization Basic Info"

    ''' <summary>
    ''' Identifies the caller by an Integer LoginUserID rather than employee codes. TheProperty is
    ''' ByRef, so the entity comes back to the client, and the wire name is InsertProperty2.
    ''' </summary>
    <OperationContract(Name:="InsertProperty2")>
    Sub InsertProperty(ByRef TheProperty As Entities.Property, ByVal LoginUserID As Integer)

    ''' <summary>
    ''' Three-key overload exposed as GetAuthorizedEmployeeMainDetailsView2, without
    ''' EmployeePropertyCode.
    ''' </summary>
    <OperationContract(Name:="GetAuthorizedEmployeeMainDetailsView2")>
    Function GetAuthorizedEmployeeMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Views.Setup.Security.AuthorizedEmployee.MainDetails

#End Region

#Region "Reports"

#Region "Outbound Interfaces Conversion : To Be deleted after conversion"

    ''' <summary>
    ''' Overload without PropertyCode, exposed as GetOutboundInterfaceDataSources2.
    ''' </summary>
    <OperationContract(Name:="GetOutboundInterfaceDataSources2")>
    Function GetOutboundInterfaceDataSources(ByVal ClusterCode As String, ByVal InterfaceTypeCode As String) As List(Of Views.Setup.General.TemplateDataSource)

#End Region

#End Region

#Region "Workflow"

    ''' <summary>
    ''' Cluster-only overload exposed as GetWFEmailTemplateDataSources2.
    ''' </summary>
    <OperationContract(Name:="GetWFEmailTemplateDataSources2")>
    Function GetWFEmailTemplateDataSources(ByVal ClusterCode As String) As List(Of Views.Setup.General.TemplateDataSource)

#End Region

#Region "Miscellaneous"

    ''' <summary>
    ''' Entity form differing from UpdatePropertyPreferences by one letter, so it needs no Name
    ''' alias.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePropertyPreference(ByVal PropertyPreference As PropertyPreference)

    ''' <summary>
    ''' Entity overload exposed as UpdateWorkflowSetup2.
    ''' </summary>
    <OperationContract(Name:="UpdateWorkflowSetup2")>
    Sub UpdateWorkflowSetup(ByVal WFSetup As WFSetup)

    ''' <summary>
    ''' Single-entity overload exposed as InsertVacationType2, without entitlement lists.
    ''' </summary>
    <OperationContract(Name:="InsertVacationType2")>
    Sub InsertVacationType(ByVal VacationType As VacationType)

    ''' <summary>
    ''' Single-entity overload exposed as UpdateVacationType2.
    ''' </summary>
    <OperationContract(Name:="UpdateVacationType2")>
    Sub UpdateVacationType(ByVal VacationType As VacationType)

    ''' <summary>
    ''' Overload without EventCategoryID, exposed as GetNewEventRuleNumber2.
    ''' </summary>
    <OperationContract(Name:="GetNewEventRuleNumber2")>
    Function GetNewEventRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

#End Region

#End Region

End Interface
