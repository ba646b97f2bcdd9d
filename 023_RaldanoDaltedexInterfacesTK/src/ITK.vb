Imports System.ServiceModel
Imports Raldano.Daltedex.Entities

''' <summary>
''' Time keeping service contract of the Daltedex line: attendance sheets, swipe records, shifts,
''' off days, public holidays and monitor counts. The TK business class implements these members;
''' the last group is reached through GetTK() by the HR and PR classes. Only members that carry
''' OperationContract are service operations.
''' </summary>
<ServiceContract()>
Public Interface ITK

    ''' <summary>
    ''' Unlike most operations here, this one takes a numeric LocationID instead of a PropertyCode,
    ''' and it returns nothing. The caller gets no count or status back.
    ''' </summary>
    <OperationContract()>
    Sub AutoCloseTKRecords(ClusterCode As String, LocationID As Integer)

    ''' <summary>
    ''' Returns one MonthlyLatency for one employee and a PayMonth string. The list counterpart
    ''' below drops EmployeeNumber and filters instead by unit, occupation, employee type, shift
    ''' mode and user.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyLatency(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As MonthlyLatency

    <OperationContract()>
    Function GetMonthlyLatencies(ClusterCode As String, PropertyCode As String, PayMonth As String, UnitID As Integer, OccupationCode As String, EmployeeTypeCode As String, ShifMode As String, UserID As Integer) As IQueryable(Of MonthlyLatency)

    ''' <summary>
    ''' Admin unit selection group: Save takes a whole list of unit IDs, while Insert and Remove
    ''' each take a single UnitID. All three share the cluster, property and SessionID keys, and the
    ''' SessionID ties these calls to the matching selection.
    ''' </summary>
    <OperationContract()>
    Sub SaveAdminUnitsSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal AdminUnitIDs As List(Of Integer))

    <OperationContract()>
    Sub InsertAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer)

    <OperationContract()>
    Sub RemoveAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer)

    ''' <summary>
    ''' Employee selection group, parallel to the admin unit group. Here Save takes List(Of Object)
    ''' rather than typed strings, while Insert and Remove take one EmployeeNumber string each.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesArray(ClusterCode As String, PropertyCode As String, SessionID As String) As IQueryable(Of EmployeesArray)

    <OperationContract()>
    Sub SaveEmployeesSelection(ClusterCode As String, PropertyCode As String, SessionID As String, EmployeeNumbers As System.Collections.Generic.List(Of Object))

    <OperationContract()>
    Sub InsertEmployeeArray(ClusterCode As String, PropertyCode As String, SessionID As String, EmployeeNumber As String)

    <OperationContract()>
    Sub RemoveEmployeeArray(ClusterCode As String, PropertyCode As String, SessionID As String, EmployeeNumber As String)

    ''' <summary>
    ''' The plural operation returns a query over the session's employee type entries. The singular
    ''' one below narrows to a single EmployeeTypesArray by EmployeeTypeCode within the same
    ''' cluster, property and session.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTypeArrays(ClusterCode As String, PropertyCode As String, SessionID As String) As IQueryable(Of EmployeeTypesArray)

    <OperationContract()>
    Function GetEmployeeTypeArray(ClusterCode As String, PropertyCode As String, EmployeeTypeCode As String, SessionID As String) As EmployeeTypesArray

    <OperationContract()>
    Sub SaveEmployeeTypesSelection(ClusterCode As String, PropertyCode As String, SessionID As String, SelectedEmployeeTypeArraysTypeCodes As List(Of String))

    ''' <summary>
    ''' Takes a whole EmployeeTypesArray entity rather than key values. Commit defaults to False
    ''' here, while the TK attendance record writes further down default it to True. A caller that
    ''' omits Commit therefore gets opposite defaults from the two groups.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeesTypeArray(EmployeeTypeArrays As EmployeeTypesArray, Optional Commit As Boolean = False)

    <OperationContract()>
    Sub DeleteEmployeesTypeArray(EmployeeTypeArrays As EmployeeTypesArray, Optional Commit As Boolean = False)

    ''' <summary>
    ''' Dependant type selection is keyed by cluster and SessionID only, with no PropertyCode.
    ''' </summary>
    <OperationContract()>
    Function GetDependantTypesArray(ClusterCode As String, SessionID As String) As IQueryable(Of DependantTypesArray)

    <OperationContract()>
    Sub SaveDependantTypesSelection(ClusterCode As String, SessionID As String, DependantTypeCodes As List(Of String))

    ''' <summary>
    ''' Checklist selection follows the Get/Save pattern of the groups above. The Save call takes
    ''' the chosen codes as strings.
    ''' </summary>
    <OperationContract()>
    Function GetEmploymentCheckListArray(ClusterCode As String, PropertyCode As String, SessionID As String) As IQueryable(Of EmploymentCheckListArray)

    <OperationContract()>
    Sub SaveEmploymentCheckListSelection(ClusterCode As String, PropertyCode As String, SessionID As String, ECCodes As List(Of String))

    ''' <summary>
    ''' Like dependant types, audit log selection takes no PropertyCode. The Save call receives
    ''' table names as strings.
    ''' </summary>
    <OperationContract()>
    Function GetAuditLogArray(ClusterCode As String, SessionID As String) As IQueryable(Of AuditLogTablesArray)

    <OperationContract()>
    Sub SaveAuditLogArraysSelection(ClusterCode As String, SessionID As String, TabelNames As List(Of String))

    ''' <summary>
    ''' Takes only the session identifier, which is the one key that every selection group above has
    ''' in common.
    ''' </summary>
    <OperationContract()>
    Sub ClearFilterTables(ByVal SeesionID As String)

    ''' <summary>
    ''' Allowance entries can only be read through this contract; it has no matching Save, Insert or
    ''' Remove operation.
    ''' </summary>
    <OperationContract()>
    Function GetAllowancesArrays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of AllowancesArray)

    ''' <summary>
    ''' TKBlocked is overloaded, and a service contract cannot expose two operations with the same
    ''' name. The two-argument form below is therefore published as TKBlocked2. Code compiled
    ''' against this interface calls both as TKBlocked, while clients generated from the service
    ''' description see two names. Removing either Name would stop the host from loading the
    ''' contract.
    ''' </summary>
    <OperationContract()>
    Function TKBlocked(ClusterCode As String, PropertyCode As String, LoginUserID As Integer) As Boolean

    <OperationContract(Name:="TKBlocked2")>
    Function TKBlocked(ClusterCode As String, PropertyCode As String) As Boolean

    ''' <summary>
    ''' BlockTK and ReleaseTK take the same cluster, property and user triple as the three-argument
    ''' TKBlocked.
    ''' </summary>
    <OperationContract()>
    Sub BlockTK(ClusterCode As String, PropertyCode As String, UserId As Integer)

    <OperationContract()>
    Sub ReleaseTK(ClusterCode As String, PropertyCode As String, UserId As Integer)

    ''' <summary>
    ''' The employees list carries employee numbers as strings. The result is a List, not a query,
    ''' of current balance views.
    ''' </summary>
    <OperationContract()>
    Function GetNotPostedVacationCountsInTKDailySheet(ByVal ClusterCode As String, PropertyCode As String, employees As List(Of String)) As List(Of Entities.Extensions.AnonymousTypes.EmployeeCurrentBalcancesView)

    ''' <summary>
    ''' Sheet query over the TkFromDate to TkToDate range. Occupation, employee type, state and
    ''' employee filters are passed as lists, and the unit is passed as a single integer.
    ''' </summary>
    <OperationContract()>
    Function GetTKDailySheet(ClusterCode As String, PropertyCode As String, UserID As Integer, TkFromDate As Date, TkToDate As Date, UnitID As Integer, OccupationCode As List(Of String), EmployeeTypeCodeList As List(Of String), EmployeeStateCode As List(Of String), EmployeesList As List(Of String)) As IQueryable(Of TKDailySheet)

    ''' <summary>
    ''' Overload of GetTKDailySheet published as GetEmployeeTKDailySheet for the same naming reason
    ''' as TKBlocked2. It returns one sheet for one employee on TargetDate.
    ''' GetEmployeeAttendanceSheetByDate below takes the same four arguments and return type.
    ''' </summary>
    <OperationContract(Name:="GetEmployeeTKDailySheet")>
    Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TargetDate As Date) As TKDailySheet

    ''' <summary>
    ''' A TKRecord is located by cluster, property, employee number, TransTypeCode and StartDate.
    ''' Delete takes exactly these five values, so they act as the record's identifying key in this
    ''' contract.
    ''' </summary>
    <OperationContract()>
    Function GetTKAttendanceRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TransTypeCode As String, StartDate As Date) As TKRecord

    <OperationContract()>
    Sub DeleteTKAttendanceRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TransTypeCode As String, StartDate As Date, Optional Commit As Boolean = True)

    ''' <summary>
    ''' Insert and Update take the whole TKRecord entity, and Commit defaults to True. A default
    ''' value is part of the VB signature only, so clients built from the service description must
    ''' pass Commit explicitly.
    ''' </summary>
    <OperationContract()>
    Sub InsertTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True)

    <OperationContract()>
    Sub UpdateTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True)

    ''' <summary>
    ''' Returns anonymous-type employee views rather than Employee entities.
    ''' </summary>
    <OperationContract()>
    Function GetEmployees(ClusterCode As String, PropertyCode As String) As System.Linq.IQueryable(Of Entities.Extensions.AnonymousTypes.EmployeesView)

    ''' <summary>
    ''' Parameterless lookup, not scoped by cluster or property, as are GetVacationTypes and
    ''' GetGenders.
    ''' </summary>
    <OperationContract()>
    Function GetTKTransTypes() As System.Linq.IQueryable(Of TKTransType)

    <OperationContract()>
    Function GetVacationTypes() As System.Linq.IQueryable(Of VacationType)

    ''' <summary>
    ''' UnitID defaults to 0 and EmployeeStateCode to Nothing, which for a Char is the null
    ''' character Chr(0). Those values are what an omitted argument arrives as.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForComboBox(ClusterCode As String, PropertyCode As String, UserID As Integer, Optional UnitID As Integer = 0, Optional EmployeeStateCode As Char = Nothing) As IQueryable(Of Entities.Extensions.AnonymousTypes.EmployeesView)

    ''' <summary>
    ''' Returns UnitOccupation rows for one unit. The next two operations return Occupation entities
    ''' for the unit and its child units, and the ByUserID form adds a user argument.
    ''' </summary>
    <OperationContract()>
    Function GetUnitOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Int32) As System.Linq.IQueryable(Of UnitOccupation)

    <OperationContract()>
    Function GetUnitAndItsChildsOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Int32) As System.Linq.IQueryable(Of Occupation)

    <OperationContract()>
    Function GetUnitAndItsChildsOccupationsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Int32, ByVal UserID As Integer) As System.Linq.IQueryable(Of Occupation)

    <OperationContract()>
    Function GetOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As System.Linq.IQueryable(Of Occupation)

    <OperationContract()>
    Function GetGenders() As System.Linq.IQueryable(Of Gender)

    ''' <summary>
    ''' Grades are scoped to a single occupation code within cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetOccupationGrades(ClusterCode As String, PropertyCode As String, OccupationCode As String) As IQueryable(Of OccupationGrade)

    ''' <summary>
    ''' The list form filters by pay month, unit, occupation, employee type and user. The single
    ''' form below is keyed by pay month, employee number and VacationTypeCode.
    ''' </summary>
    <OperationContract()>
    Function GetLeaveDeductions(ClusterCode As String, PropertyCode As String, PayMonth As String, UnitID As Integer, OccupationCode As String, EmployeeTypeCode As String, UserID As Integer) As IQueryable(Of MonthlyLeaf)

    <OperationContract()>
    Function GetLeaveDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, VacationTypeCode As String) As MonthlyLeaf

    ''' <summary>
    ''' Returns the balance entity for one employee and one vacation type.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVactionBalanceEntity(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As EmployeeVacationBalance

    ''' <summary>
    ''' Unlike most write operations in this contract, Insert and Update for leave deductions have
    ''' no Commit parameter.
    ''' </summary>
    <OperationContract()>
    Sub InsertLeaveDeduction(LeaveDeductionEntity As MonthlyLeaf)

    <OperationContract()>
    Sub UpdateLeaveDeduction(LeaveDeductionEntity As MonthlyLeaf)

    ''' <summary>
    ''' Monitor operations share one parameter layout: a date, the subordinate flag, user number,
    ''' nullable unit and employee filters, search criteria, ordering, a reverse flag, then
    ''' startRowIndex and pageSize for paging. Each returns a SearchResult of its own view type. The
    ''' nullable arguments let a caller send no value for a filter.
    ''' </summary>
    <OperationContract()>
    Function GetTodaysLateArrival(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.LateArrival)

    <OperationContract()>
    Function GetNowFingerprint(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.NowFingerprint)

    <OperationContract()>
    Function GetImmediateLeave(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.ImmediateLeave)

    ''' <summary>
    ''' Differs from the shared layout by filtering on containsUnitNumber instead of an employee
    ''' number and by adding delayMinutes.
    ''' </summary>
    <OperationContract()>
    Function GetTodaysAdminUnitDelayedArrival(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsUnitNumber As Integer?, delayMinutes As Integer, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.AdminUnitDelayedArrival)

    ''' <summary>
    ''' Uses containsUnitNumber in place of containsEmployeeNumber, like the delayed-arrival
    ''' operation.
    ''' </summary>
    <OperationContract()>
    Function GetNowSectorFingerprint(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsUnitNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.NowSectorFingerprint)

    ''' <summary>
    ''' Adds a vacationTypeCode ahead of the shared monitor parameters.
    ''' </summary>
    <OperationContract()>
    Function GetIncludedInTodaysVacation(todayDate As Date, vacationTypeCode As String, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.IncludedInTodaysVacation)

    <OperationContract()>
    Function GetTodaysFinishIncludedInVacation(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.TodaysFinishIncludedInVacation)

    ''' <summary>
    ''' Takes nextDate instead of todayDate and adds a missionDestinationCode.
    ''' </summary>
    <OperationContract()>
    Function GetTomorrowMission(nextDate As Date, missionDestinationCode As String, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Entities.Extensions.Views.Attendance.Monitor.TomorrowMission)

    ''' <summary>
    ''' The second overload takes an Employee entity in place of the three key strings and is
    ''' published as GetEmployeeScheduledOffDaysOnPeriod2. The Employee must therefore be
    ''' serializable as a data contract.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeScheduledOffDaysOnPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date) As List(Of Date)

    <OperationContract(Name:="GetEmployeeScheduledOffDaysOnPeriod2")>
    Function GetEmployeeScheduledOffDaysOnPeriod(Employee As Employee, PeriodStartDate As Date, PeriodEndDate As Date) As List(Of Date)

    ''' <summary>
    ''' Single-date counterpart of the off-day period query, overloaded in the same way with a
    ''' renamed Employee form.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasScheduledOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) As Boolean

    <OperationContract(Name:="EmployeeHasScheduledOffDay2")>
    Function EmployeeHasScheduledOffDay(Employee As Employee, TargetDate As Date) As Boolean

    ''' <summary>
    ''' Returns the TKShift scheduled for one employee on TargetDate.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeScheduledShift(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) As TKShift

    ''' <summary>
    ''' Here Commit is required, not optional, so every caller states whether the change is
    ''' committed. The two off-day credit vacation updates below follow the same rule.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeAttendanceSheetVacationType(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, VacationTypeCode As String, UserID As Integer, Commit As Boolean)

    <OperationContract()>
    Sub UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, Commit As Boolean)

    <OperationContract()>
    Sub UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, Commit As Boolean)

    <OperationContract()>
    Function GetEmployeeAttendanceSheetByDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) As TKDailySheet

    ''' <summary>
    ''' Answers for a whole StartDate to EndDate range rather than a single day.
    ''' </summary>
    <OperationContract()>
    Function AttendancePeriodIsApproved(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date) As Boolean

    ''' <summary>
    ''' Device swipe entry point. It takes no PropertyCode, identifies the employee by TKNumber, and
    ''' returns its outcome as a String.
    ''' </summary>
    <OperationContract()>
    Function ProcessTKRecordFromDevice(ByVal ClusterCode As String, ByVal SwipeDate As Date, ByVal DirectionCode As String, ByVal TKNumber As String, ByVal DeviceNumber As String, ByVal FunctionKey As String) As String

    ''' <summary>
    ''' Returns a materialized List of monthly latency views rather than a query, filtered by
    ''' payroll month, date range, unit, occupation and employee type.
    ''' </summary>
    <OperationContract()>
    Function GetSummationApprovedTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayRollMonth As String, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal AdminUnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String) As List(Of Entities.Extensions.AnonymousTypes.MonthlyLatencisView)

    ''' <summary>
    ''' Takes the whole TKRecord entity and returns a Boolean.
    ''' </summary>
    <OperationContract()>
    Function IFTKRecordApprovedInDailySheet(ByVal TKRecordEntity As TKRecord) As Boolean

    ''' <summary>
    ''' Returns a Decimal limit for one vacation type within cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeMaxMonthlyLeaveHours(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VactionTypeCode As String) As Decimal

    ''' <summary>
    ''' Like the employee type array writes, Commit defaults to False.
    ''' </summary>
    <OperationContract()>
    Sub DeleteVacationTypeArray(ByVal VacationTypesArray As VacationTypesArray, Optional ByVal Commit As Boolean = False)

    ''' <summary>
    ''' Degree selection is keyed by cluster and SessionID only, like the dependant type and audit
    ''' log groups.
    ''' </summary>
    <OperationContract()>
    Sub SaveDegreeArraysSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal DegreeCodes As List(Of String))

#Region "Called through GetTK()"

    ''' <summary>
    ''' EmployeeNumber and EmployeeList both default to Nothing, and Commit defaults to True. A
    ''' caller may therefore target one employee, a list, or neither.
    ''' </summary>
    <OperationContract()>
    Sub SetAttendenceSheetProperities(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DateFrom As Date, ByVal DateTo As Date, Optional ByVal EmployeeNumber As String = Nothing, Optional ByVal EmployeeList As List(Of String) = Nothing, Optional ByVal Commit As Boolean = True)

    ''' <summary>
    ''' Count form of the Employee-based off-day period query, returning an Integer instead of a
    ''' list of dates.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeScheduledOffDaysCountOnPeriod(ByVal Employee As Employee, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date) As Integer

    ''' <summary>
    ''' Returns daily sheets for a whole property over FromDate to ToDate, with no employee or unit
    ''' filter.
    ''' </summary>
    <OperationContract()>
    Function GetTKDailySheetByPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FromDate As Date, ByVal ToDate As Date) As IQueryable(Of TKDailySheet)

    ''' <summary>
    ''' Checks a single TargetDate within a cluster and property.
    ''' </summary>
    <OperationContract()>
    Function PublicHolidayExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TargetDate As Date) As Boolean

#End Region

End Interface
