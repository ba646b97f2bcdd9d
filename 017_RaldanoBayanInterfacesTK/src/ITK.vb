' Declares the WCF service contract for the TK attendance module, keyed by cluster and property
' codes, or by location for the live monitor. The contract covers these areas: the TK block flag,
' employee profile details, daily sheets and off days, posting, monitor views and counts, and
' device swipes. Only members carrying OperationContract are published to service clients. The
' rest, from GetTKDailySheetView through GetExtraHoursRule, are plain interface members that
' callers reach only through an in-process reference to the implementing object. Those members
' include session-scoped selection lists, where each Get*Array member pairs with a Save*Selection
' member that takes the same ClusterCode, PropertyCode and SessionID shape.
Imports System.ServiceModel 
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Monitor
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
''' <summary>
''' WCF builds the published contract from this interface, taking only the members marked
''' OperationContract. Adding or removing that attribute on a member changes what generated clients
''' can call, while the .NET signature stays the same.
''' </summary>
<ServiceContract()> _
Public Interface ITK
    ''' <summary>
    ''' With no Name given, the operation name on the wire is the method name. Renaming this or any
    ''' other unnamed operation, including odd spellings such as GetAbsetneesEmployeesView, breaks
    ''' clients built from the old metadata.
    ''' </summary>
    <OperationContract()> _
    Function TKBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginUserID As Integer) As Boolean

    ''' <summary>
    ''' WCF rejects a contract that has two operations with the same name, and overloads share a
    ''' method name. Name:="TKBlocked2" gives this two-argument overload its own wire name, so
    ''' generated clients see TKBlocked and TKBlocked2 while .NET callers still use overload
    ''' resolution.
    ''' </summary>
    <OperationContract(Name:="TKBlocked2")> _
    Function TKBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean

    ''' <summary>
    ''' BlockTK and ReleaseTK take the same ClusterCode and PropertyCode pair that both TKBlocked
    ''' operations read, plus the acting UserID. The contract alone does not enforce any pairing
    ''' between a block and a release.
    ''' </summary>
    <OperationContract()> _
    Sub BlockTK(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer)

    ''' <summary>
    ''' Returns a concrete List(Of PayrollMonth), so the data contract serializer sends the whole
    ''' list to the client. Compare GetPayRollMonths further down, which has the same parameters but
    ''' is not published.
    ''' </summary>
    <OperationContract()> _
    Function GetPayrollMonthsIncludingNextPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of PayrollMonth)

    <OperationContract()> _
    Sub ReleaseTK(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer)

    ''' <summary>
    ''' The return type is written with its full namespace because both Attendance.EmployeeProfile
    ''' and Attendance.Monitor are imported and each declares a MainDetails type. An unqualified
    ''' MainDetails would be ambiguous here and would not compile.
    ''' </summary>
    <OperationContract()> _
     Function GetEmployeeProfileMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Extensions.Views.Attendance.EmployeeProfile.MainDetails

    ''' <summary>
    ''' Insert takes only the details object and no UserID. The Update pair below differs only in
    ''' whether a UserID travels with the object, so the caller picks the HR or non-HR variant by
    ''' which operation it calls.
    ''' </summary>
    <OperationContract()> _
    Sub InsertEmployeeProfileMainDetails(ByVal EmployeeMainDetails As Extensions.Views.Attendance.EmployeeProfile.MainDetails)

    ''' <summary>
    ''' The WithHRModule variant is the only update of main details that carries a UserID.
    ''' </summary>
    <OperationContract()> _
    Sub UpdateEmployeeProfileMainDetailsWithHRModule(ByVal EmployeeMainDetails As Extensions.Views.Attendance.EmployeeProfile.MainDetails, ByVal UserID As Integer)

    <OperationContract()> _
    Sub UpdateEmployeeProfileMainDetailsWithoutHRModule(ByVal EmployeeMainDetails As Extensions.Views.Attendance.EmployeeProfile.MainDetails)

    ''' <summary>
    ''' Returns the attendance part of the employee profile, again fully qualified by namespace. It
    ''' shares its key (ClusterCode, PropertyCode, EmployeeNumber) with
    ''' GetEmployeeProfileMainDetailsView.
    ''' </summary>
    <OperationContract()> _
    Function GetEmployeeProfileAttendanceDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Extensions.Views.Attendance.EmployeeProfile.AttendanceDetails

    ''' <summary>
    ''' Mirrors the main-details update pair. The HR variant takes the acting UserID, and the non-HR
    ''' variant takes only the details object.
    ''' </summary>
    <OperationContract()> _
    Sub UpdateEmployeeProfileAttendanceDetailsWithHRModule(ByVal EmployeeAttendanceDetails As Extensions.Views.Attendance.EmployeeProfile.AttendanceDetails, ByVal UserID As Integer)

    <OperationContract()> _
    Sub UpdateEmployeeProfileAttendanceDetailsWithoutHRModule(ByVal EmployeeAttendanceDetails As Extensions.Views.Attendance.EmployeeProfile.AttendanceDetails)

    ''' <summary>
    ''' The period is given as two Date values, FromDate and ToDate. Nothing in the signature orders
    ''' them, so any check that FromDate precedes ToDate belongs to the implementation.
    ''' </summary>
    <OperationContract()> _
    Function GetTKDailySheetByPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                     ByVal FromDate As Date, ByVal ToDate As Date) As IQueryable(Of Entities.TKDailySheet)

    ''' <summary>
    ''' Two ways to ask for off days in a period: by the cluster, property and employee-number key,
    ''' or by an Employee entity. The entity overload is renamed below, because WCF needs unique
    ''' operation names.
    ''' </summary>
    <OperationContract()> _
   Function GetEmployeeScheduledOffDaysOnPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                ByVal EmployeeNumber As String, _
                                                ByVal PeriodStartDate As Date, _
                                                ByVal PeriodEndDate As Date) As List(Of Date)

    ''' <summary>
    ''' Published as GetEmployeeScheduledOffDaysOnPeriod2. The Employee argument is serialized whole
    ''' by the data contract serializer, so the service receives a copy rather than the caller's
    ''' object.
    ''' </summary>
    <OperationContract(Name:="GetEmployeeScheduledOffDaysOnPeriod2")> _
    Function GetEmployeeScheduledOffDaysOnPeriod(ByVal Employee As Employee, _
                                                ByVal PeriodStartDate As Date, _
                                                ByVal PeriodEndDate As Date) As List(Of Date)

    ''' <summary>
    ''' Single-date check that pairs with the period overloads above. It returns only a Boolean, not
    ''' the off-day list.
    ''' </summary>
    <OperationContract()> _
    Function EmployeeHasScheduledOffDay(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                ByVal EmployeeNumber As String, ByVal TargetDate As Date) As Boolean

    ''' <summary>
    ''' Published as EmployeeHasScheduledOffDay2, so its wire name differs from the key-based
    ''' overload above.
    ''' </summary>
    <OperationContract(Name:="EmployeeHasScheduledOffDay2")> _
    Function EmployeeHasScheduledOffDay(ByVal Employee As Employee, ByVal TargetDate As Date) As Boolean

    ''' <summary>
    ''' Takes a Commit flag in addition to the acting UserID. Whether the change is saved at once
    ''' therefore rests with the caller, not with this operation's name.
    ''' </summary>
    <OperationContract()> _
    Sub UpdateEmployeeAttendanceSheetVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                  ByVal EmployeeNumber As String, ByVal TargetDate As Date, _
                                                  ByVal VacationTypeCode As String, ByVal UserID As Integer, ByVal Commit As Boolean)

    ''' <summary>
    ''' The add and delete operations for a credit vacation on an off day take identical parameters.
    ''' The same arguments can therefore address the same employee and date in either direction.
    ''' </summary>
    <OperationContract()> _
    Sub UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                 ByVal EmployeeNumber As String, ByVal TargetDate As Date,
                                                 ByVal Commit As Boolean)

    <OperationContract()> _
    Sub UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                 ByVal EmployeeNumber As String, ByVal TargetDate As Date,
                                                 ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns the scheduled TKShift for one employee on one date, keyed the same way as
    ''' GetEmployeeAttendanceSheetByDate below.
    ''' </summary>
    <OperationContract()> _
    Function GetEmployeeScheduledShift(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                       ByVal EmployeeNumber As String, ByVal TargetDate As Date) As TKShift

    <OperationContract()> _
    Function GetEmployeeAttendanceSheetByDate(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                              ByVal EmployeeNumber As String, ByVal TargetDate As Date) As TKDailySheet
    ''' <summary>
    ''' Shares its full signature with AttendancePeriodIsApprovedWithoutVacation. Only the operation
    ''' chosen decides which approval check the caller gets.
    ''' </summary>
    <OperationContract()> _
    Function AttendancePeriodIsApproved(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                       ByVal EmployeeNumber As String, ByVal StartDate As Date, ByVal EndDate As Date) As Boolean

    ''' <summary>
    ''' These two count operations have distinct method names instead of a Name override, so no
    ''' rename is needed on the wire. One counts by key; the other counts by an Employee entity,
    ''' like GetEmployeeScheduledOffDaysOnPeriod2.
    ''' </summary>
    <OperationContract()> _
    Function GetEmployeeScheduledOffDaysCountOnPeriodByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                 ByVal EmployeeNumber As String, ByVal PeriodStartDate As Date, _
                                                 ByVal PeriodEndDate As Date) As Integer

    <OperationContract()> _
    Function GetEmployeeScheduledOffDaysCountOnPeriod(ByVal Employee As Employee, _
                                                 ByVal PeriodStartDate As Date, _
                                                 ByVal PeriodEndDate As Date) As Integer

    ''' <summary>
    ''' Pay months are passed as strings, not dates, which is unlike the Date-based period
    ''' operations. The employee variant takes no IncludeArchived flag, while PopulateDailySheet
    ''' below does.
    ''' </summary>
    <OperationContract()> _
    Sub PopulateDailySheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FromPayMonth As String, ByVal ToPayMonth As String)

    <OperationContract()> _
    Sub PopulateDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FromPayMonth As String, ByVal ToPaylMonth As String, ByVal IncludeArchived As Boolean)

    ''' <summary>
    ''' Posting and unposting take the same cluster, property and date range. Each returns daily
    ''' sheets as IQueryable(Of TKDailySheet).
    ''' </summary>
    <OperationContract()> _
    Function GetAttendanceSheetForPosting(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                          ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of TKDailySheet)

    <OperationContract()> _
    Function AttendancePeriodIsApprovedWithoutVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                          ByVal EmployeeNumber As String, ByVal StartDate As Date, ByVal EndDate As Date) As Boolean

    <OperationContract()> _
    Function GetAttendanceSheetForUnPosting(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                            ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of TKDailySheet)

    ''' <summary>
    ''' Both posting-header operations are scoped by ClusterCode only, with no PropertyCode. Posting
    ''' IDs are therefore looked up per cluster.
    ''' </summary>
    <OperationContract()> _
    Function GetTKPosting(ByVal ClusterCode As String) As IQueryable(Of TKPosting)

    <OperationContract()> _
    Function GetNewTKPostingID(ByVal ClusterCode As String) As Integer

    <OperationContract()> _
    Function PublicHolidayExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TargetDate As Date) As Boolean

    ''' <summary>
    ''' The return type is Nullable(Of TimeSpan), so callers must test HasValue before reading the
    ''' time. A location can yield Nothing.
    ''' </summary>
    <OperationContract()> _
    Function GetLocationNextAutoPostTime(ByVal ClusterCode As String, ByVal LocationID As Integer) As TimeSpan?

    ''' <summary>
    ''' The monitor operations are keyed by ClusterCode, LocationID and CurrentDate instead of a
    ''' property code. The extra Count argument appears only on this view and the error-log view.
    ''' </summary>
    <OperationContract()> _
    Function GetAttendanceMonitorMainDetailsView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date, ByVal Count As Integer) As List(Of Extensions.Views.Attendance.Monitor.MainDetails)

    <OperationContract()> _
    Function GetAttendanceMonitorErrorLogView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date, ByVal Count As Integer) As List(Of Extensions.Views.Attendance.Monitor.ErrorLog)

    ''' <summary>
    ''' Each monitor list from here on pairs with a Get*Count operation further down that takes
    ''' exactly the same three arguments. Examples are GetOnLeaveEmployeesView with GetOnLeaveCount,
    ''' and GetOffDutyView with GetOffDutyCount.
    ''' </summary>
    <OperationContract()> _
    Function GetOnLeaveEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of Extensions.Views.Attendance.Monitor.MainDetails)

    <OperationContract()> _
    Function GetOnVacationEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of Extensions.Views.Attendance.Monitor.OnVacation)

    ''' <summary>
    ''' Unlike the other monitor lists, absentee and off-duty views return HR SummarizedMainDetails
    ''' rather than Monitor types.
    ''' </summary>
    <OperationContract()> _
    Function GetAbsetneesEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    <OperationContract()> _
    Function GetattendeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of Extensions.Views.Attendance.Monitor.MainDetails)

    <OperationContract()> _
    Function GetOffDutyView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

    ''' <summary>
    ''' The count operations return a plain Integer, so a client that shows only totals never has to
    ''' download the matching list.
    ''' </summary>
    <OperationContract()> _
    Function GetOnLeaveCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    <OperationContract()> _
    Function GetOnVacationCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    <OperationContract()> _
    Function GetAbsetneesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    <OperationContract()> _
    Function GetAttendeesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    <OperationContract()> _
    Function GetOffDutyCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    <OperationContract()> _
    Function GetTKErrorLogsCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    ''' <summary>
    ''' Early departure and late arrival return their own view types, EarlyDeparture and
    ''' LateArrival, and each has a count twin below with the same parameters.
    ''' </summary>
    <OperationContract()> _
    Function GetEarlyDepartureEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of EarlyDeparture)

    <OperationContract()> _
   Function GetLateArrivalEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of LateArrival)

    <OperationContract()> _
    Function GetLateArrivalEmployeesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    <OperationContract()> _
    Function GetEarlyDepartureEmployeesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer

    ''' <summary>
    ''' Parameters without ByVal are still passed by value, because that is the Visual Basic
    ''' default. Unlike the other monitor members, this one is keyed by property code and employee
    ''' number, not by location.
    ''' </summary>
    <OperationContract()> _
    Function GetEmployeeAttendanceInformationView(Clustercode As String, PropertyCode As String, EmployeeNumber As String, CurrentDate As Date) As Extensions.Views.Attendance.Monitor.MainDetails

    ''' <summary>
    ''' A device swipe arrives with only ClusterCode plus the TK number and device number, not a
    ''' property code. The operation returns a String result to the calling device or its host.
    ''' </summary>
    <OperationContract()> _
    Function ProcessTKRecordFromDevice(ByVal ClusterCode As String, ByVal SwipeDate As Date, ByVal DirectionCode As String, ByVal TKNumber As String, ByVal DeviceNumber As String, ByVal FunctionKey As String) As String

    ''' <summary>
    ''' Runs per location and returns nothing. Like GetLocationNextAutoPostTime, it is scoped by
    ''' ClusterCode and LocationID.
    ''' </summary>
    <OperationContract()> _
    Sub AutoCloseTKRecords(ByVal ClusterCode As String, ByVal LocationID As Integer)

    ''' <summary>
    ''' This member and all those after it down to GetExtraHoursRule lack OperationContract, so WCF
    ''' clients cannot call them. Here UnitID is Integer?, while the matching GetTKDailySheet
    ''' overload takes a non-nullable Integer.
    ''' </summary>
    Function GetTKDailySheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal AttendenceView As Extensions.Constants.AttendenceSheetViewsEnum, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal UnitID As Integer?, ByVal OccupationCode As List(Of String), ByVal EmployeeTypeCode As List(Of String), ByVal EmployeeStateCode As List(Of String), ByVal EmployeesList As List(Of String), ByVal EmployeeNameMode As Extensions.Constants.EmployeeNamesModeEnum) As IQueryable(Of AttendenceSheetView)
    Function GetNotPostedVacationCountsInTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal employees As List(Of String)) As List(Of EmployeeCurrentBalcancesView)
    ''' <summary>
    ''' Three GetTKDailySheet overloads follow. They differ by parameter list: a filtered range, one
    ''' employee on one date returning a single sheet, and one employee over a range. Because none
    ''' is published, they need no Name override.
    ''' </summary>
    Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal UnitID As Integer, ByVal OccupationCode As List(Of String), ByVal EmployeeTypeCode As List(Of String), ByVal EmployeeStateCode As List(Of String), ByVal EmployeesList As List(Of String)) As IQueryable(Of TKDailySheet)
    Function GetEmployeeAttendanceMainView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As EmployeeAttendanceView
    Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DatePrm As Date) As TKDailySheet
    Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DateFromPrm As Date, ByVal DateToPrm As Date) As IQueryable(Of TKDailySheet)
    ''' <summary>
    ''' EmployeeNumber and EmployeeList are optional and default to Nothing. Commit defaults to
    ''' True, so a call that omits Commit gets the default the signature sets.
    ''' </summary>
    Sub SetAttendenceSheetProperities(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DateFrom As Date, ByVal DateTo As Date, Optional ByVal EmployeeNumber As String = Nothing, Optional ByVal EmployeeList As List(Of String) = Nothing, Optional ByVal Commit As Boolean = True)
    Function GetSummationApprovedTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayRollMonth As String, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal AdminUnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String) As List(Of MonthlyLatencisView)
    Function GetSummationApprovedTKDailySheetByShiftMode(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayRollMonth As String, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal AdminUnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal ShiftMode As String, ByVal UserID As Integer) As List(Of MonthlyLatencisView)
    ''' <summary>
    ''' TkDailySheet is passed ByRef, so the implementation may assign a different TKDailySheet
    ''' instance to the caller's variable, and the caller then sees that replacement.
    ''' </summary>
    Sub UpdateEmployeeStatisticsInEditAttendance(ByRef TkDailySheet As TKDailySheet)
    Function GetTKShifts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TKShift)
    Function GetTKShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShiftCode As String) As TKShift
    ''' <summary>
    ''' The overload without EndDate takes only StartDate. Both return IQueryable(Of TKRecord) for
    ''' one employee.
    ''' </summary>
    Function GetTKAttendanceRecords(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal EmployeeNumber As String) As IQueryable(Of TKRecord)
    Function GetTKAttendanceRecords(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EmployeeNumber As String) As IQueryable(Of TKRecord)
    Function GetTKAttendanceRecordsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal EmployeeNumber As String, ByVal UseAlternateNames As Boolean, ByVal EmployeeNameMode As Extensions.Constants.EmployeeNamesModeEnum) As IQueryable(Of TKRecordsView)
    ''' <summary>
    ''' Arrival and departure return Date?, so a day with no value comes back as Nothing and must be
    ''' checked before use.
    ''' </summary>
    Function GetTKEmployeeArrivalDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DayDate As Date) As Date?
    Function GetTKEmployeeDepartureDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DayDate As Date) As Date?
    ''' <summary>
    ''' A record is addressed by employee number, TransTypeCode and StartDate within a cluster and
    ''' property. DeleteTKAttendanceRecord takes the same key.
    ''' </summary>
    Function GetTKAttendanceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As DateTime) As TKRecord
    ''' <summary>
    ''' Update and Insert default Commit to True. The selection-array Insert and Delete members
    ''' further down default it to False, so omitting the argument behaves differently between the
    ''' two groups.
    ''' </summary>
    Sub UpdateTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True)
    Sub InsertTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True)
    Function IFTKRecordApprovedInDailySheet(ByVal TKRecordEntity As TKRecord) As Boolean
    ''' <summary>
    ''' Visual Basic resolves a five-argument call to the overload below, because it prefers a
    ''' candidate that needs no omitted optional parameters. The Commit flag is therefore reached
    ''' only when it is passed explicitly.
    ''' </summary>
    Sub DeleteTKAttendanceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As DateTime, Optional ByVal Commit As Boolean = True)
    Sub DeleteTKAttendanceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As DateTime)
    ''' <summary>
    ''' GetEmployees has a two-argument overload here and a user-scoped overload further down that
    ''' adds UserID and optional UnitID and EmployeeStateCode.
    ''' </summary>
    Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeesView)
    ''' <summary>
    ''' GetTKTransTypes and this parameterless GetVacationTypes take no cluster or property. A
    ''' second GetVacationTypes overload further down takes ClusterCode and PropertyCode.
    ''' </summary>
    Function GetTKTransTypes() As IQueryable(Of TKTransType)
    Function GetVacationTypes() As IQueryable(Of VacationType)
    Function GetTKAttendanceRecordsByStartAndEndDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime) As IQueryable(Of TKRecord)
    Function GetTKAttendanceRecordsByStartAndEndDateAndEmployeeName(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal EmoloyeeEmoloyeeNumber As String) As IQueryable(Of TKRecord)
    ''' <summary>
    ''' Monthly latency members key on PayMonth as a string. The list variants add unit, occupation,
    ''' employee type, shift mode and the acting UserID as filters.
    ''' </summary>
    Function GetMonthlyLatency(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As MonthlyLatency
    Function GetMonthlyLatencies(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal ShifMode As String, ByVal UserID As Integer) As IQueryable(Of MonthlyLatency)
    Function GetMonthlyLatenciesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal ShifMode As String, ByVal UserID As Integer) As List(Of MonthlyLatencisView)
    ''' <summary>
    ''' Update and Insert of MonthlyLatency require an explicit Commit, since neither declares a
    ''' default here.
    ''' </summary>
    Sub UpdateMonthlyLatency(ByVal MontlyLatencyEntity As MonthlyLatency, ByVal Commit As Boolean)
    Sub InsertMonthlyLatency(ByVal MontlyLatencyEntity As MonthlyLatency, ByVal Commit As Boolean)
    Function GetPayRollMonths(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of PayrollMonth)
    ''' <summary>
    ''' Leave deductions are carried as MonthlyLeaf entities. The view variants also take a
    ''' StartDate and EndDate next to PayMonth.
    ''' </summary>
    Function GetLeaveDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal UserID As Integer) As IQueryable(Of MonthlyLeaf)
    Function GetLeaveDeductionsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal UserID As Integer) As List(Of LeaveDeductionViews)
    Sub UpdateLeaveDeduction(ByVal LeaveDeductionEntity As MonthlyLeaf)
    ''' <summary>
    ''' The single-deduction lookup keys on PayMonth, EmployeeNumber and VacationTypeCode within a
    ''' cluster and property.
    ''' </summary>
    Function GetLeaveDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As MonthlyLeaf
    Sub InsertLeaveDeduction(ByVal LeaveDeductionEntity As MonthlyLeaf)
    Function GetSummationofClosedTKRecordsForLeaveVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal UserID As Integer) As List(Of LeaveDeductionViews)
    Function GetEmployeeVactionBalanceEntity(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As EmployeeVacationBalance
    Function GetEmployeeMaxMonthlyLeaveHours(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VactionTypeCode As String) As Decimal
    Function GetEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Employee
    Function GetEmployesTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeType)
    Function GetMaritalStates() As IQueryable(Of MaritalState)
    Function GetShifts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TKShift)
    Function GetAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit)
    ''' <summary>
    ''' Same parameters and optional defaults as the user-scoped GetEmployees overload below, so
    ''' both accept the same call shapes.
    ''' </summary>
    Function GetEmployeesForComboBox(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, Optional ByVal UnitID As Integer = 0, Optional ByVal EmployeeStateCode As Char = Nothing) As IQueryable(Of EmployeesView)
    Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, Optional ByVal UnitID As Integer = 0, Optional ByVal EmployeeStateCode As Char = Nothing) As IQueryable(Of EmployeesView)
    Function GetAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As AdminUnit
    Function GetUnitOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of UnitOccupation)
    ''' <summary>
    ''' The ByUserID variant adds the acting UserID to the unit-and-children occupation lookup.
    ''' </summary>
    Function GetUnitAndItsChildsOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of Occupation)
    Function GetUnitAndItsChildsOccupationsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal UserID As Integer) As IQueryable(Of Occupation)
    Function GetOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Occupation)
    Function GetGenders() As IQueryable(Of Gender)
    Function GetOccupationGrades(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As IQueryable(Of OccupationGrade)
    Function GetEmployeeTypesByUserRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As IQueryable(Of EmployeeType)

    ''' <summary>
    ''' SaveChanges is the only parameterless member. It takes no key, so it says nothing about
    ''' which pending changes it covers.
    ''' </summary>
    Sub SaveChanges()
    'Array Filtation 
    Sub SaveAdminUnitsSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal AdminUnitIDs As List(Of Integer))
    ''' <summary>
    ''' The admin-unit selection is edited one unit at a time by session through Insert and Remove,
    ''' and replaced as a list through SaveAdminUnitsSelection. Both are keyed by ClusterCode,
    ''' PropertyCode and SessionID.
    ''' </summary>
    Sub InsertAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer)
    Sub RemoveAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer)
    Function GetAdminUnitsArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of AdminUnitsArray)
    Function GetEmployeeTypeArrays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of EmployeeTypesArray)
    Function GetEmployeeTypeArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String, ByVal SessionID As String) As EmployeeTypesArray
    Sub SaveEmployeeTypesSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal SelectedEmployeeTypeArraysTypeCodes As List(Of String))
    ''' <summary>
    ''' These array members take the entity itself and default Commit to False. The caller has to
    ''' pass True, or commit by other means, for the change to be saved when the call is made.
    ''' </summary>
    Sub InsertEmployeesTypeArray(ByVal EmployeeTypeArrays As EmployeeTypesArray, Optional ByVal Commit As Boolean = False)
    Sub DeleteEmployeesTypeArray(ByVal EmployeeTypeArrays As EmployeeTypesArray, Optional ByVal Commit As Boolean = False)
    Function GetVacationTypeArrays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of VacationTypesArray)
    Function GetVacationTypeArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String, ByVal SessionID As String) As VacationTypesArray
    ''' <summary>
    ''' Saves the vacation types chosen for the session as a list of codes, in the same shape as the
    ''' employee-type selection above.
    ''' </summary>
    Sub SaveVacationTypesSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal SelectVactionArrayVactionTypeCode As List(Of String))
    Sub InsertVacationTypeArray(ByVal VacationTypesArray As VacationTypesArray, Optional ByVal Commit As Boolean = False)
    Sub DeleteVacationTypeArray(ByVal VacationTypesArray As VacationTypesArray, Optional ByVal Commit As Boolean = False)
    ''' <summary>
    ''' Employee numbers arrive as List(Of Object), unlike the string-typed code lists of the other
    ''' Save*Selection members.
    ''' </summary>
    Sub SaveEmployeesSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal EmployeeNumbers As List(Of Object))
    Sub InsertEmployeeArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal EmployeeNumber As String)
    Sub RemoveEmployeeArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal EmployeeNumber As String)
    Function GetEmployeesArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of EmployeesArray)
    Function GetEmployeesForEmployeesArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As IQueryable(Of EmployeesView)
    ''' <summary>
    ''' Dependant types, degrees, custody items and audit-log tables are session selections keyed by
    ''' ClusterCode and SessionID only, with no PropertyCode.
    ''' </summary>
    Function GetDependantTypesArray(ByVal ClusterCode As String, ByVal SessionID As String) As IQueryable(Of DependantTypesArray)
    Sub SaveDependantTypesSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal DependantTypeCodes As List(Of String))
    Function GetBankBranchesArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of BankBranchesArray)
    Sub SaveBankBranchesSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal BanckBrancheCodes As List(Of String))
    Function GetAllowancesArrays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of AllowancesArray)
    Sub SaveAllowancesSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal AllowancesCodes As List(Of String))
    Function GetDeductionArrays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of DeductionsArray)
    Sub SaveDeductionsSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal DeductionCodes As List(Of String))
    Function GetDegreesArray(ByVal ClusterCode As String, ByVal SessionID As String) As IQueryable(Of DegreesArray)
    Sub SaveDegreeArraysSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal DegreeCodes As List(Of String))
    Function GetCustodyItemsArray(ByVal ClusterCode As String, ByVal SessionID As String) As IQueryable(Of CustodyItemsArray)
    Sub SaveCustodyItemsSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal CICodes As List(Of String))
    Function GetEmploymentCheckListArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of EmploymentCheckListArray)
    Sub SaveEmploymentCheckListSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal ECCodes As List(Of String))
    Function GetAuditLogArray(ByVal ClusterCode As String, ByVal SessionID As String) As IQueryable(Of AuditLogTablesArray)
    Sub SaveAuditLogArraysSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal TabelNames As List(Of String))
    ''' <summary>
    ''' Takes only the session identifier, with no cluster or property. It is the one member here
    ''' that works on filter tables for a session as a whole.
    ''' </summary>
    Sub ClearFilterTables(ByVal SeesionID As String)

    ''' <summary>
    ''' Rule and reference lookups for a cluster and property. The single-rule lookups below add a
    ''' DiscrepancyTypeID.
    ''' </summary>
    Function GetDiscrepancyRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of DiscrepancyRule)
    Function GetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)
    Function GetDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Deduction)

    Function GetExtraHoursRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of ExtraHoursRule)

    Function GetDiscrepancyRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DiscrepancyTypeID As Integer) As DiscrepancyRule

    ''' <summary>
    ''' The extra-hours rule is looked up by a DiscrepancyTypeID, the same kind of key as
    ''' GetDiscrepancyRule.
    ''' </summary>
    Function GetExtraHoursRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DiscrepancyTypeID As Integer) As ExtraHoursRule

#Region "Implemented by the business class"

    ''' <summary>
    ''' Unlike the members around it, this one carries OperationContract and is published. The
    ''' Employee, OffDays and the IQueryable of EmployeeVacation arguments all have to be
    ''' serialized, since they cross the service boundary.
    ''' </summary>
    <OperationContract()>
    Sub PopulateDailySheetByEmployee(Employee As Entities.Employee, OffDays As List(Of Date), StartDate As Date, EndDate As Date, MonthlyAutoCredit As Boolean, OffdayVacationTypeCode As String, EmployeeVacations As System.Linq.IQueryable(Of Entities.EmployeeVacation), Commmit As Boolean)

#End Region

End Interface
