' Builds the attendance-monitoring lists of the TK business manager as LINQ chains, each ending in
' an OrderBy that returns a search result. The employee views start from
' ContextManager.GetDistinctEmployeesData. They fetch daily sheets only for the employee numbers
' in its Rows and attach them to its Groups by card number. The two admin-unit views start from
' GetFilteredAdminUnitsData and reach sheets through every employee of each unit. Shifts,
' fingerprint records, archived transactions and mission destinations are joined in as each view
' needs. Each method passes its orderBy and paging arguments both to the first call and to the
' closing OrderBy.
#Region " Imports "

Imports System.Data.Entity
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.Attendance
Imports Raldano.Daltedex.Interfaces.TK

#End Region

Namespace Daltedex.Business.TK

    Partial Class TK

#Region "4_Monitoring"

#Region "4_1_EmployeesAttendanceMonitoring"

#Region "4_1_4_TodaysLateArrival"

        ''' <summary>
        ''' Lists employees whose first sheet today matches a shift and whose first-arrival record
        ''' is an arrival fingerprint. Check-in is taken from that record, and latency is measured
        ''' against the shift start. No test on the latency itself is made, so on-time arrivals stay
        ''' in the list with whatever Calculator returns for them. Unlike the other employee views,
        ''' this one passes 2 as the third argument of GetTodayTKDailySheetsData.
        ''' </summary>
        Public Function GetTodaysLateArrival(todayDate As Date,
                                             includeEmployeeSubordinates As Boolean,
                                             userNumber As Integer,
                                             adminUnitNumber As Integer?,
                                             containsEmployeeNumber As Integer?,
                                             searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion),
                                             orderBy As IEnumerable(Of Entities.Extensions.OrderByOption),
                                             isReversedOrder As Boolean,
                                             startRowIndex As Integer,
                                             pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.LateArrival) _
                                             Implements ITK.GetTodaysLateArrival

            ' One filtered employee set supplies two things: Rows gives the employee numbers for
            ' the sheet query, and Groups drives the joins. Both therefore cover the same
            ' employees.
            Dim employees = ContextManager.GetDistinctEmployeesData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsEmployeeNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            ' The GroupJoin on card number keeps each employee together with the collection of
            ' today's sheets whose archived transaction carries that card. The two Joins after it
            ' are inner joins. An employee survives only when the first sheet's property and shift
            ' code match a shift, and its FirstArrivalNumber matches a record's RecordNumber.
            Return _
                employees _
                .Groups _
                    .GroupJoin(ContextManager.GetTodayTKDailySheetsData(employees.Rows.Select(Function(row) row.employee.EmployeeNumber), todayDate, 2, {"CardNumber"}),
                               Function(e) e.BasicDetails.CardNumber,
                               Function(t) t.TKTransactionsArchive.CardNumber,
                               Function(employeeBasicDetails, todayDailySheets)
                                   ' Pairs the employee group with its sheets collection. Every
                                   ' later key and field reads only the first element of this
                                   ' collection.
                                   Return New With {employeeBasicDetails, todayDailySheets}
                               End Function) _
                    .Join(ContextManager.GetTKShiftsData,
                          Function(e) New With {Key e.todayDailySheets.FirstOrDefault().PropertyCode, Key e.todayDailySheets.FirstOrDefault().ShiftCode},
                          Function(s) New With {Key s.PropertyCode, Key s.ShiftCode},
                          Function(e, shift)
                              ' The shift keys are built with Key fields because VB anonymous
                              ' types compare only Key properties for equality. Without them, each
                              ' key would be a distinct object and the Join would match nothing.
                              ' Both sides use the names PropertyCode and ShiftCode, so the two
                              ' key types are the same anonymous type.
                              Return New With {e.employeeBasicDetails, e.todayDailySheets, shift.ShiftCode, shift}
                          End Function) _
                    .Join(ContextManager.GetTKRecordsData,
                          Function(e) e.todayDailySheets.FirstOrDefault().FirstArrivalNumber,
                          Function(r) r.RecordNumber,
                          Function(e, record)
                              ' record is the fingerprint row named by the first sheet's
                              ' FirstArrivalNumber. The Where below keeps the row only when that
                              ' record's TransTypeCode is the arrival fingerprint code. A first
                              ' arrival of any other transaction type therefore removes the
                              ' employee from the list.
                              Return New With {e.employeeBasicDetails, e.todayDailySheets, e.shiftCode, e.shift, record}
                          End Function) _
                    .Where(Function(row) row.record.TransTypeCode = PublicConstants.ArrivalFingerCode) _
                    .Select(Function(row)
                                ' Every field below reads the first sheet of the group. The Joins
                                ' above keyed on that same sheet, so all values describe one
                                ' sheet, one shift and one record. Unit, occupation, grade and
                                ' type names come through navigation properties of the sheet's
                                ' employee.
                                Dim lateArrival = New Monitor.LateArrival()
                                lateArrival.EmployeeBasicDetails = row.employeeBasicDetails.BasicDetails
                                lateArrival.UnitID = row.todayDailySheets.FirstOrDefault().employee.UnitID
                                lateArrival.UnitName = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitName
                                lateArrival.UnitNameAlternate = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitNameAlternate
                                lateArrival.OccupationCode = row.todayDailySheets.FirstOrDefault().employee.OccupationCode
                                lateArrival.OccupationName = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationName
                                lateArrival.OccupationNameAlternate = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationNameAlternate
                                lateArrival.GradeCode = row.todayDailySheets.FirstOrDefault().employee.GradeCode
                                lateArrival.GradeName = row.todayDailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeName
                                lateArrival.GradeNameAlternate = row.todayDailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeNameAlternate
                                lateArrival.EmployeeTypeCode = row.todayDailySheets.FirstOrDefault().employee.EmployeeTypeCode
                                lateArrival.EmployeeTypeName = row.todayDailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeName
                                lateArrival.EmployeeTypeNameAlternate = row.todayDailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeNameAlternate
                                lateArrival.Closed = row.todayDailySheets.First().FirstArrival.Closed
                                ' Leave names are read only when VacationTypeCode is set. A first
                                ' arrival with no vacation type yields Nothing instead of reading
                                ' VacationType.
                                lateArrival.LeaveName = If(row.todayDailySheets.FirstOrDefault().FirstArrival.VacationTypeCode Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveName)
                                lateArrival.LeaveNameAlternate = If(row.todayDailySheets.FirstOrDefault().FirstArrival.VacationTypeCode Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveNameAlternate)
                                ' Check-in comes from the record rather than the sheet: its
                                ' EffectiveDate plus EffectiveTime converted by CTimeSpan. For
                                ' example, if CTimeSpan gives 8 h 20 min, the check-in is 08:20 on
                                ' EffectiveDate.
                                lateArrival.CheckInDate = row.record.EffectiveDate + CTimeSpan(row.record.EffectiveTime)
                                lateArrival.CheckInDeviceNumber = row.record.DeviceNumber
                                ' Device names are read only when the record has a DeviceNumber;
                                ' otherwise both names stay Nothing.
                                lateArrival.CheckInDeviceName = If(row.record.DeviceNumber Is Nothing, Nothing, row.record.Device.DeviceName)
                                lateArrival.CheckInDeviceNameAlternate = If(row.record.DeviceNumber Is Nothing, Nothing, row.record.Device.DeviceNameAlternate)
                                lateArrival.CheckOutDate = If(todayDate = New Date(9999, 1, 1), row.todayDailySheets.FirstOrDefault().FirstArrival.EndDateTime, row.todayDailySheets.FirstOrDefault().FirstArrival.EndDateTime)
                                ' Check-out fields come from the first arrival's end, not from any
                                ' record, because only the arrival record was joined.
                                lateArrival.CheckOutDeviceNumber = row.todayDailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber
                                lateArrival.CheckOutDeviceName = If(row.todayDailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.EndDevice.DeviceName)
                                lateArrival.CheckOutDeviceNameAlternate = If(row.todayDailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.EndDevice.DeviceNameAlternate)
                                ' When HijriYear is not 2, the expected arrival is the first
                                ' arrival's day plus the shift's StartTime. Otherwise it is
                                ' todayDate itself.
                                lateArrival.ExpectedArrivalTime = If(HijriYear <> 2, row.todayDailySheets.FirstOrDefault().FirstArrival.StartDateTime.Value.Date + CTimeSpan(row.shift.StartTime), todayDate)
                                ' Latency is measured from the first arrival's start day plus the
                                ' shift StartTime. This holds even when HijriYear is 2 and
                                ' ExpectedArrivalTime holds todayDate instead. StartDateTime.Value
                                ' requires the first arrival to have a start. The record's date
                                ' and converted time are passed separately to
                                ' Calculator.EmployeeAttendanceLatency.
                                lateArrival.Latency = Calculator.EmployeeAttendanceLatency(row.record.EffectiveDate, CTimeSpan(row.record.EffectiveTime), row.todayDailySheets.FirstOrDefault().FirstArrival.StartDateTime.Value.Date + CTimeSpan(row.shift.StartTime))
                                Return lateArrival
                            End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.LateArrival, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#Region "4_1_7_NowFingerprint"

        ''' <summary>
        ''' Lists employees whose first sheet today matches a shift of its property. Check-in and
        ''' check-out come from that sheet's first arrival, and the expected arrival and leave times
        ''' come from the shift. No record or transaction Join is done, so an employee stays in the
        ''' list whether or not any fingerprint exists.
        ''' </summary>
        Public Function GetNowFingerprint(todayDate As Date,
                                          includeEmployeeSubordinates As Boolean,
                                          userNumber As Integer,
                                          adminUnitNumber As Integer?,
                                          containsEmployeeNumber As Integer?,
                                          searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion),
                                          orderBy As IEnumerable(Of Entities.Extensions.OrderByOption),
                                          isReversedOrder As Boolean,
                                          startRowIndex As Integer,
                                          pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.NowFingerprint) _
                                          Implements ITK.GetNowFingerprint

            Dim searchResult = ContextManager.GetDistinctEmployeesData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsEmployeeNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            ' Unlike GetTodaysLateArrival, the sheet query here passes 1 as its third argument.
            ' Nothing after the shift Join removes rows, so every employee who matches a shift
            ' appears once.
            Return _
                searchResult.Groups _
                            .GroupJoin(ContextManager.GetTodayTKDailySheetsData(searchResult.Rows.Select(Function(row) row.employee.EmployeeNumber), todayDate, 1, {"CardNumber"}),
                                       Function(e) e.BasicDetails.CardNumber,
                                       Function(t) t.TKTransactionsArchive.CardNumber,
                                       Function(employeeBasicDetails, todayDailySheets)
                                           ' The first sheet's ShiftCode is lifted into the row so
                                           ' it can serve as the Join key, with the sheet's property. The Join
                                           ' keeps only employees whose code matches a shift of their property.
                                           Return New With {employeeBasicDetails, todayDailySheets.FirstOrDefault().ShiftCode, todayDailySheets}
                                       End Function) _
                            .Join(ContextManager.GetTKShiftsData,
                                  Function(e) New With {Key e.todayDailySheets.FirstOrDefault().PropertyCode, Key e.ShiftCode},
                                  Function(s) New With {Key s.PropertyCode, Key s.ShiftCode},
                                  Function(e, shift)
                                      ' shift supplies StartTime and HoursPerDay for the expected
                                      ' times computed below.
                                      Return New With {e.employeeBasicDetails, e.todayDailySheets, shift.ShiftCode, shift}
                                  End Function) _
                            .Select(Function(row)
                                        ' All fields come from the first sheet and its
                                        ' FirstArrival. Check-in and check-out are that arrival's
                                        ' start and end, each with its device.
                                        Dim _nowFingerprint = New Monitor.NowFingerprint()
                                        _nowFingerprint.EmployeeBasicDetails = row.employeeBasicDetails.BasicDetails
                                        _nowFingerprint.UnitID = row.todayDailySheets.FirstOrDefault().employee.UnitID
                                        _nowFingerprint.UnitName = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitName
                                        _nowFingerprint.UnitNameAlternate = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitNameAlternate
                                        _nowFingerprint.OccupationCode = row.todayDailySheets.FirstOrDefault().employee.OccupationCode
                                        _nowFingerprint.OccupationName = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationName
                                        _nowFingerprint.OccupationNameAlternate = row.todayDailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationNameAlternate
                                        _nowFingerprint.GradeCode = row.todayDailySheets.FirstOrDefault().employee.GradeCode
                                        _nowFingerprint.GradeName = row.todayDailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeName
                                        _nowFingerprint.GradeNameAlternate = row.todayDailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeNameAlternate
                                        _nowFingerprint.EmployeeTypeCode = row.todayDailySheets.FirstOrDefault().employee.EmployeeTypeCode
                                        _nowFingerprint.EmployeeTypeName = row.todayDailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeName
                                        _nowFingerprint.EmployeeTypeNameAlternate = row.todayDailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeNameAlternate
                                        _nowFingerprint.Closed = row.todayDailySheets.FirstOrDefault().FirstArrival.Closed
                                        _nowFingerprint.VacationTypeCode = row.todayDailySheets.FirstOrDefault().FirstArrival.VacationTypeCode
                                        _nowFingerprint.VacationTypeNameAlternate = row.todayDailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveNameAlternate
                                        ' Check-in here is the first arrival's StartDateTime, not
                                        ' a record time as in GetTodaysLateArrival.
                                        _nowFingerprint.CheckInDate = row.todayDailySheets.FirstOrDefault().FirstArrival.StartDateTime
                                        _nowFingerprint.CheckInDeviceNumber = row.todayDailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber
                                        ' Device names are read only when StartDeviceNumber is
                                        ' set, so an arrival without a device gives Nothing for
                                        ' both.
                                        _nowFingerprint.CheckInDeviceName = If(row.todayDailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.StartDevice.DeviceName)
                                        _nowFingerprint.CheckInDeviceNameAlternate = If(row.todayDailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.StartDevice.DeviceNameAlternate)
                                        _nowFingerprint.CheckOutDate = If(todayDate = New Date(9999, 1, 1), row.todayDailySheets.FirstOrDefault().FirstArrival.EndDateTime, row.todayDailySheets.FirstOrDefault().FirstArrival.EndDateTime)
                                        _nowFingerprint.CheckOutDeviceNumber = row.todayDailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber
                                        _nowFingerprint.CheckOutDeviceName = If(row.todayDailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.EndDevice.DeviceName)
                                        _nowFingerprint.CheckOutDeviceNameAlternate = If(row.todayDailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber Is Nothing, Nothing, row.todayDailySheets.FirstOrDefault().FirstArrival.EndDevice.DeviceNameAlternate)
                                        ' When HijriYear is not 2, expected arrival is a day plus
                                        ' the shift StartTime. That day is todayDate, except that
                                        ' the year-9999 value of todayDate is replaced by the
                                        ' current date. For example, the year-9999 value with a
                                        ' StartTime converting to 7 h 30 min gives 07:30 today.
                                        ' When HijriYear is 2, expected arrival is simply the
                                        ' first arrival's StartDateTime.
                                        _nowFingerprint.ExpectedArrivalTime = If(HijriYear <> 2,
                                                                                 If(todayDate = New Date(9999, 1, 1), Date.Now.Date, todayDate) + CTimeSpan(row.shift.StartTime),
                                                                                 row.todayDailySheets.FirstOrDefault().FirstArrival.StartDateTime)
                                        ' Expected leave adds the shift HoursPerDay, converted by
                                        ' CTimeSpan, to the expected arrival set just above, so
                                        ' this line must stay after it. For example, 07:30 plus 7
                                        ' h gives 14:30. In that branch, .Value always has a value
                                        ' because the arrival was built from a date and a
                                        ' TimeSpan. When HijriYear is 2, expected leave is the
                                        ' first arrival's EndDateTime.
                                        _nowFingerprint.ExpectedLeaveTime = If(HijriYear <> 2, _nowFingerprint.ExpectedArrivalTime.Value + CTimeSpan(row.shift.HoursPerDay), row.todayDailySheets.FirstOrDefault().FirstArrival.EndDateTime)
                                        Return _nowFingerprint
                                    End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.NowFingerprint, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#Region "4_1_10_ImmediateLeave"

        ''' <summary>
        ''' Lists employees who match a shift today but have no departure record at exactly the
        ''' first arrival's EndDateTime. Their check-out is reported as the shift's scheduled end,
        ''' with no device and zero latency.
        ''' </summary>
        Public Function GetImmediateLeave(todayDate As Date,
                                          includeEmployeeSubordinates As Boolean,
                                          userNumber As Integer,
                                          adminUnitNumber As Integer?,
                                          containsEmployeeNumber As Integer?,
                                          searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion),
                                          orderBy As IEnumerable(Of Entities.Extensions.OrderByOption),
                                          isReversedOrder As Boolean,
                                          startRowIndex As Integer,
                                          pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.ImmediateLeave) _
                                          Implements ITK.GetImmediateLeave

            Dim searchResult = ContextManager.GetDistinctEmployeesData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsEmployeeNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            ' The departure GroupJoin below builds its right-hand key with an explicit EndDateTime
            ' name and a CType to Date?. This gives both anonymous keys the same names, Key
            ' modifiers and types, so one key type can be inferred and compared. The sheet query
            ' here gets {""} as its last argument rather than {"CardNumber"}, yet the sheets are
            ' still matched to employees by card number.
            Return _
                searchResult.Groups _
                            .GroupJoin(ContextManager.GetTodayTKDailySheetsData(searchResult.Rows.Select(Function(row) row.employee.EmployeeNumber), todayDate, 1, {""}),
                                       Function(e) e.BasicDetails.CardNumber,
                                       Function(t) t.TKTransactionsArchive.CardNumber,
                                       Function(employee, dailySheets)
                                           ' The first sheet's ShiftCode becomes the key for the
                                           ' shift Join, with the sheet's property. Only employees whose code
                                           ' matches a shift of their property go on.
                                           Return New With {employee, dailySheets.FirstOrDefault().ShiftCode, dailySheets}
                                       End Function) _
                            .Join(ContextManager.GetTKShiftsData,
                                  Function(e) New With {Key e.dailySheets.FirstOrDefault().PropertyCode, Key e.ShiftCode},
                                  Function(s) New With {Key s.PropertyCode, Key s.ShiftCode},
                                  Function(row, shift)
                                      ' employee is the group from GetDistinctEmployeesData; its
                                      ' Employee.EmployeeNumber is one half of the departure key
                                      ' below.
                                      Return New With {row.employee, row.dailySheets, row.ShiftCode, shift}
                                  End Function) _
                            .GroupJoin(ContextManager.GetTKRecordsData.Where(Function(record) record.TransTypeCode = PublicConstants.DepartureFingerCode),
                                       Function(e) New With {Key e.employee.Employee.EmployeeNumber, Key e.dailySheets.FirstOrDefault().FirstArrival.EndDateTime},
                                       Function(t) New With {Key t.EmployeeNumber, Key .EndDateTime = CType(t.EffectiveDate + CTimeSpan(t.EffectiveTime), Date?)},
                                       Function(e, immediateLeaves)
                                           ' Departure records are matched by employee and
                                           ' timestamp. A record of the employee counts when its
                                           ' date plus its converted time equals the first
                                           ' arrival's EndDateTime exactly. The Where that follows
                                           ' keeps only employees for whom no such record exists.
                                           Return New With {e.employee, e.dailySheets, e.shift, immediateLeaves}
                                       End Function) _
                            .Where(Function(row) row.immediateLeaves.Count = 0) _
                            .Select(Function(row)
                                        ' Check-in fields are read from the first arrival's start.
                                        ' Every check-out field is filled in by the code rather
                                        ' than read, since these employees have no matching
                                        ' departure record.
                                        Dim _immediateLeave = New Monitor.ImmediateLeave()
                                        _immediateLeave.EmployeeBasicDetails = row.employee.BasicDetails
                                        _immediateLeave.UnitID = row.dailySheets.FirstOrDefault().employee.UnitID
                                        _immediateLeave.UnitName = row.dailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitName
                                        _immediateLeave.UnitNameAlternate = row.dailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitNameAlternate
                                        _immediateLeave.OccupationCode = row.dailySheets.FirstOrDefault().employee.OccupationCode
                                        _immediateLeave.OccupationName = row.dailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationName
                                        _immediateLeave.OccupationNameAlternate = row.dailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationNameAlternate
                                        _immediateLeave.GradeCode = row.dailySheets.FirstOrDefault().employee.GradeCode
                                        _immediateLeave.GradeName = row.dailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeName
                                        _immediateLeave.GradeNameAlternate = row.dailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeNameAlternate
                                        _immediateLeave.EmployeeTypeCode = row.dailySheets.FirstOrDefault().employee.EmployeeTypeCode
                                        _immediateLeave.EmployeeTypeName = row.dailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeName
                                        _immediateLeave.EmployeeTypeNameAlternate = row.dailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeNameAlternate
                                        _immediateLeave.Closed = row.dailySheets.FirstOrDefault().FirstArrival.Closed
                                        _immediateLeave.LeaveName = If(row.dailySheets.FirstOrDefault().FirstArrival.VacationTypeCode Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveName)
                                        _immediateLeave.LeaveNameAlternate = If(row.dailySheets.FirstOrDefault().FirstArrival.VacationTypeCode Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveNameAlternate)
                                        ' CheckInDate is the first arrival's StartDateTime; it is
                                        ' not compared with any record here.
                                        _immediateLeave.CheckInDate = row.dailySheets.FirstOrDefault().FirstArrival.StartDateTime
                                        _immediateLeave.CheckInDeviceNumber = row.dailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber
                                        _immediateLeave.CheckInDeviceName = If(row.dailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.StartDevice.DeviceName)
                                        _immediateLeave.CheckInDeviceNameAlternate = If(row.dailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.StartDevice.DeviceNameAlternate)
                                        ' Check-out is the shift's EndTime on todayDate, or on the
                                        ' current date when todayDate is the year-9999 value. For
                                        ' example, an EndTime converting to 15 h gives 15:00 on
                                        ' that day.
                                        _immediateLeave.CheckOutDate = If(todayDate = New Date(9999, 1, 1), Date.Now.Date, todayDate) + CTimeSpan(row.shift.EndTime)
                                        _immediateLeave.CheckOutDeviceNumber = Nothing
                                        _immediateLeave.CheckOutDeviceName = Nothing
                                        _immediateLeave.CheckOutDeviceNameAlternate = Nothing
                                        ' Expected arrival uses the same day rule with the shift
                                        ' StartTime. Unlike GetNowFingerprint, this view does not
                                        ' depend on HijriYear.
                                        _immediateLeave.ExpectedArrivalTime = If(todayDate = New Date(9999, 1, 1), Date.Now.Date, todayDate) + CTimeSpan(row.shift.StartTime)
                                        ' Latency is fixed at zero, since no arrival record is
                                        ' consulted in this view.
                                        _immediateLeave.Latency = TimeSpan.Zero
                                        Return _immediateLeave
                                    End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.ImmediateLeave, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#End Region

#Region "4_2_SectorAttendanceMonitoring"

#Region "4_2_3_TodaysDelayedArrival"

        ''' <summary>
        ''' For each admin unit, counts employees on a working shift today and how many of them
        ''' arrived delayMinutes or more after their shift's start on the day. A unit with no employee,
        ''' sheet or arrival fingerprint drops out of the inner Joins and does not appear at all.
        ''' </summary>
        Public Function GetTodaysAdminUnitDelayedArrival(todayDate As Date,
                                                         includeEmployeeSubordinates As Boolean,
                                                         userNumber As Integer,
                                                         adminUnitNumber As Integer?,
                                                         containsUnitNumber As Integer?,
                                                         delayMinutes As Integer,
                                                         searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion),
                                                         orderBy As IEnumerable(Of Entities.Extensions.OrderByOption),
                                                         isReversedOrder As Boolean,
                                                         startRowIndex As Integer,
                                                         pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.AdminUnitDelayedArrival) _
                                                         Implements ITK.GetTodaysAdminUnitDelayedArrival

            ' Starts from the admin units allowed by the filter arguments. Each item exposes
            ' UnitID for the employee Join and adminUnit for the grouping below.
            Dim adminUnits = ContextManager.GetFilteredAdminUnitsData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsUnitNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            ' Every Join in this chain is an inner join: units to each employee with the same
            ' UnitID, employees to today's sheets by EmployeeNumber, and the sheet's
            ' NotNullableFirstArrivalNumber to a record. The sheet query receives Nothing instead
            ' of a list of employee numbers; only the EmployeeNumber Join ties its sheets to the
            ' units' employees.
            Return _
                adminUnits _
                    .Join(ContextManager.GetEmployeesArrayData,
                          Function(u) u.UnitID,
                          Function(e) e.UnitID,
                          Function(u, e)
                              ' Keeps the unit item and the employee together; e.UnitID equals
                              ' u.UnitID in every pair.
                              Return New With {u, e}
                          End Function) _
                    .Join(ContextManager.GetTodayTKDailySheetsData(Nothing, todayDate, 1, {""}),
                          Function(e) e.e.EmployeeNumber,
                          Function(s) s.EmployeeNumber,
                          Function(e, s)
                              ' Each row now holds one sheet of one employee. An employee with
                              ' several sheets today yields several rows, which is why the counts
                              ' below take Distinct employee numbers.
                              Return New With {e.u.adminUnit, e.e.EmployeeNumber, s}
                          End Function) _
                    .Join(ContextManager.GetTKRecordsData,
                          Function(e) e.s.NotNullableFirstArrivalNumber,
                          Function(r) r.RecordNumber,
                          Function(e, r)
                              ' Shift is lifted from the sheet. The Where below keeps only rows
                              ' whose first-arrival record is an arrival fingerprint, so an
                              ' employee without one is in neither count.
                              Return New With {e.adminUnit, e.EmployeeNumber, e.s, e.s.Shift, r}
                          End Function) _
                    .Where(Function(row) row.r.TransTypeCode = PublicConstants.ArrivalFingerCode) _
                    .GroupBy(Function(row) row.adminUnit) _
                    .Select(Function(group) New With {.Unit = group.Key, .EmployeeCount = (From row In group Where row.s.Shift.WorkTimePeriodCode <> PublicConstants.FreeTimeCode Select row.EmployeeNumber).Distinct.Count, .DelayedArrivalCount = (From row In group Where row.s.Shift.WorkTimePeriodCode <> PublicConstants.FreeTimeCode And (row.r.EffectiveDate + CTimeSpan(row.r.EffectiveTime)) - (row.s.FirstArrival.StartDateTime.Value.Date + CTimeSpan(row.s.Shift.StartTime)) >= TimeSpan.FromMinutes(delayMinutes) Select row.EmployeeNumber).Distinct.Count}) _
                     .Select(Function(result)
                                 ' The counts come from the grouped Select above. EmployeeCount
                                 ' counts distinct employees whose shift period is not
                                 ' FreeTimeCode. DelayedArrivalCount counts those among them whose
                                 ' record time minus (the first arrival's start day plus the shift
                                 ' StartTime) is at least delayMinutes. With delayMinutes 10 and a
                                 ' start of 08:00, a record at 08:12 counts and one at 08:09 does
                                 ' not. With 0, any arrival at or after the start counts, while an
                                 ' early one never does.
                                 Dim _adminUnitDelayedArrival = New Monitor.AdminUnitDelayedArrival()
                                 _adminUnitDelayedArrival.UnitID = result.Unit.UnitID
                                 _adminUnitDelayedArrival.UnitName = result.Unit.UnitName
                                 _adminUnitDelayedArrival.UnitNameAlternate = result.Unit.UnitNameAlternate
                                 _adminUnitDelayedArrival.EmployeesCount = result.EmployeeCount
                                 _adminUnitDelayedArrival.DelayedArrivalCount = result.DelayedArrivalCount
                                 Return _adminUnitDelayedArrival
                             End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.AdminUnitDelayedArrival, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#Region "4_2_8_NowSectorFingerprint"

        ''' <summary>
        ''' For each admin unit, counts employees by comparing their arrival transactions in the
        ''' archive with the StartDateTime of their sheet's first arrival.
        ''' </summary>
        Public Function GetNowSectorFingerprint(todayDate As Date,
                                                includeEmployeeSubordinates As Boolean,
                                                userNumber As Integer,
                                                adminUnitNumber As Integer?,
                                                containsUnitNumber As Integer?,
                                                searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion),
                                                orderBy As IEnumerable(Of Entities.Extensions.OrderByOption),
                                                isReversedOrder As Boolean,
                                                startRowIndex As Integer,
                                                pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.NowSectorFingerprint) _
                                                Implements ITK.GetNowSectorFingerprint

            Dim adminUnits = ContextManager.GetFilteredAdminUnitsData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsUnitNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            ' Units join to employees and today's sheets as in GetTodaysAdminUnitDelayedArrival.
            ' The last Join, however, uses archived transactions whose PostTypeCode is the arrival
            ' fingerprint code, matched by card number, instead of records matched by number. An
            ' employee with no such transaction drops out and appears in neither count.
            Return _
                adminUnits _
                    .Join(ContextManager.GetEmployeesArrayData,
                          Function(u) u.UnitID,
                          Function(e) e.UnitID,
                          Function(u, e)
                              Return New With {u, e}
                          End Function) _
                    .Join(ContextManager.GetTodayTKDailySheetsData(Nothing, todayDate, 1, {""}),
                          Function(e) e.e.EmployeeNumber,
                          Function(s) s.EmployeeNumber,
                          Function(e, s)
                              ' CardNumber is taken from the sheet's employee so it can key the
                              ' transaction Join below.
                              Return New With {e.u.adminUnit, e.e.EmployeeNumber, s.employee.CardNumber, s}
                          End Function) _
                    .Join(ContextManager.GetTKTransactionsArchiveData.Where(Function(t) t.PostTypeCode = PublicConstants.ArrivalFingerCode),
                          Function(e) e.CardNumber,
                          Function(t) t.CardNumber,
                          Function(e, t)
                              ' Each row pairs one sheet with one arrival transaction of that
                              ' card, so an employee with several transactions yields several
                              ' rows.
                              Return New With {e.adminUnit, e.EmployeeNumber, e.CardNumber, e.s, e.s.Shift, t}
                          End Function) _
                     .GroupBy(Function(row) row.adminUnit) _
                     .Select(Function(group) New With {.Unit = group.Key, .SectorPresens = (From row In group Where row.t.DateTime = row.s.FirstArrival.StartDateTime Select row.EmployeeNumber).Distinct.Count, .SectorAbsence = (From row In group Where row.t.DateTime <> row.s.FirstArrival.StartDateTime Select row.EmployeeNumber).Distinct.Count}) _
                     .Select(Function(result)
                                 ' SectorPresens counts distinct employees with at least one
                                 ' transaction whose DateTime equals the first arrival's
                                 ' StartDateTime. SectorAbsence counts those with at least one
                                 ' transaction that differs. For example, an employee whose card
                                 ' has two transactions, one at that start and one not, is counted
                                 ' in both.
                                 Dim _nowSectorFingerprint = New Monitor.NowSectorFingerprint()
                                 _nowSectorFingerprint.UnitID = result.Unit.UnitID
                                 _nowSectorFingerprint.UnitName = result.Unit.UnitName
                                 _nowSectorFingerprint.UnitNameAlternate = result.Unit.UnitNameAlternate
                                 _nowSectorFingerprint.SectorPresens = result.SectorPresens
                                 _nowSectorFingerprint.SectorAbsence = result.SectorAbsence
                                 Return _nowSectorFingerprint
                             End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.NowSectorFingerprint, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#End Region

#Region "4_3_VacationMonitoring"

#Region "4_3_4_IncludedInTodaysVacation"

        ''' <summary>
        ''' Lists employees whose first arrival today carries the requested vacation type. When the
        ''' request is PresenceStringCode, it lists instead employees whose first arrival lacks a
        ''' start or an end. No shift or record Join is done, so this test is the only filter after
        ''' the card-number GroupJoin.
        ''' </summary>
        Public Function GetIncludedInTodaysVacation(todayDate As Date,
                                                    vacationTypeCode As String,
                                                    includeEmployeeSubordinates As Boolean,
                                                    userNumber As Integer,
                                                    adminUnitNumber As Integer?,
                                                    containsEmployeeNumber As Integer?,
                                                    searchCriteria As IEnumerable(Of SearchCriterion),
                                                    orderBy As IEnumerable(Of OrderByOption),
                                                    isReversedOrder As Boolean,
                                                    startRowIndex As Integer,
                                                    pageSize As Integer) As SearchResult(Of Monitor.IncludedInTodaysVacation) _
                                                    Implements ITK.GetIncludedInTodaysVacation

            Dim employees = ContextManager.GetDistinctEmployeesData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsEmployeeNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            ' The sheets again come only for the employee numbers in employees.Rows and are
            ' attached by card number. The closing OrderBy uses the IncludedInTodaysVacation map.
            Return _
                employees _
                .Groups _
                    .GroupJoin(ContextManager.GetTodayTKDailySheetsData(employees.Rows.Select(Function(row) row.employee.EmployeeNumber), todayDate, 1, {"CardNumber"}),
                               Function(e) e.BasicDetails.CardNumber,
                               Function(s) s.TKTransactionsArchive.CardNumber,
                               Function(employee, dailySheets)
                                   ' The anonymous member shares the parameter's name.
                                   ' row.vacationTypeCode is the first arrival's code, while the
                                   ' bare vacationTypeCode in the Where below is the argument.
                                   Return New With {employee, dailySheets, .vacationTypeCode = dailySheets.FirstOrDefault().FirstArrival.VacationTypeCode}
                               End Function) _
                    .Where(Function(row) If(vacationTypeCode = PublicConstants.PresenceStringCode,
                                            row.dailySheets.FirstOrDefault().FirstArrival.StartDateTime Is Nothing OrElse row.dailySheets.FirstOrDefault().FirstArrival.EndDateTime Is Nothing,
                                            row.vacationTypeCode = vacationTypeCode)) _
                    .Select(Function(row)
                                ' Employee, unit, occupation, grade and type fields are copied
                                ' from the first sheet's employee, as in the other employee views.
                                Dim _includedInTodaysVacation = New Monitor.IncludedInTodaysVacation()
                                _includedInTodaysVacation.EmployeeBasicDetails = row.employee.BasicDetails
                                _includedInTodaysVacation.UnitID = row.dailySheets.FirstOrDefault().employee.UnitID
                                _includedInTodaysVacation.UnitName = row.dailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitName
                                _includedInTodaysVacation.UnitNameAlternate = row.dailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitNameAlternate
                                _includedInTodaysVacation.OccupationCode = row.dailySheets.FirstOrDefault().employee.OccupationCode
                                _includedInTodaysVacation.OccupationName = row.dailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationName
                                _includedInTodaysVacation.OccupationNameAlternate = row.dailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationNameAlternate
                                _includedInTodaysVacation.GradeCode = row.dailySheets.FirstOrDefault().employee.GradeCode
                                _includedInTodaysVacation.GradeName = row.dailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeName
                                _includedInTodaysVacation.GradeNameAlternate = row.dailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeNameAlternate
                                _includedInTodaysVacation.EmployeeTypeCode = row.dailySheets.FirstOrDefault().employee.EmployeeTypeCode
                                _includedInTodaysVacation.EmployeeTypeName = row.dailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeName
                                _includedInTodaysVacation.EmployeeTypeNameAlternate = row.dailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeNameAlternate
                                _includedInTodaysVacation.Closed = row.dailySheets.FirstOrDefault().FirstArrival.Closed
                                ' Leave names are read only when the row's vacation code is set,
                                ' so a presence row with no code gets Nothing.
                                _includedInTodaysVacation.LeaveName = If(row.vacationTypeCode Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveName)
                                _includedInTodaysVacation.LeaveNameAlternate = If(row.vacationTypeCode Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveNameAlternate)
                                ' When the first arrival has no StartDateTime, FromDate is the
                                ' sheet's EndDateTime; otherwise it is the first arrival's
                                ' EndDateTime. ToDate is always the sheet's EndDateTime, so in the
                                ' first case both dates are equal.
                                _includedInTodaysVacation.FromDate = If(row.dailySheets.FirstOrDefault().FirstArrival.StartDateTime Is Nothing, row.dailySheets.FirstOrDefault().EndDateTime, row.dailySheets.FirstOrDefault().FirstArrival.EndDateTime)
                                _includedInTodaysVacation.ToDate = row.dailySheets.FirstOrDefault().EndDateTime
                                Return _includedInTodaysVacation
                            End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.IncludedInTodaysVacation, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#Region "4_3_5_TodaysFinishIncludedInVacation"

        ''' <summary>
        ''' Lists employees whose first arrival today has the code IncludedInVacationStringCode and
        ''' ends at a different time than its sheet. The stretch from that arrival's end to the
        ''' sheet's end is reported as FromDate and ToDate.
        ''' </summary>
        Public Function GetTodaysFinishIncludedInVacation(todayDate As Date,
                                                          includeEmployeeSubordinates As Boolean,
                                                          userNumber As Integer,
                                                          adminUnitNumber As Integer?,
                                                          containsEmployeeNumber As Integer?,
                                                          searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion),
                                                          orderBy As IEnumerable(Of Entities.Extensions.OrderByOption),
                                                          isReversedOrder As Boolean,
                                                          startRowIndex As Integer,
                                                          pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.TodaysFinishIncludedInVacation) _
                                                          Implements ITK.GetTodaysFinishIncludedInVacation

            Dim employees = ContextManager.GetDistinctEmployeesData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsEmployeeNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            Return _
                employees _
                .Groups _
                    .GroupJoin(ContextManager.GetTodayTKDailySheetsData(employees.Rows.Select(Function(row) row.employee.EmployeeNumber), todayDate, 1, {"CardNumber"}),
                               Function(e) e.BasicDetails.CardNumber,
                               Function(s) s.TKTransactionsArchive.CardNumber,
                               Function(employee, dailySheets)
                                   ' vacationTypeCode is lifted from the first arrival so that the
                                   ' Where and the leave-name fields read one value.
                                   Return New With {employee, dailySheets, .vacationTypeCode = dailySheets.FirstOrDefault().FirstArrival.VacationTypeCode}
                               End Function) _
                    .Where(Function(row) row.vacationTypeCode = PublicConstants.IncludedInVacationStringCode AndAlso row.dailySheets.FirstOrDefault().FirstArrival.EndDateTime <> row.dailySheets.FirstOrDefault().EndDateTime) _
                    .Select(Function(row)
                                ' Check-in and check-out come from the first arrival's start and
                                ' end. Device names are filled only when the matching device
                                ' number is set.
                                Dim _todaysFinishIncludedInVacation = New Monitor.TodaysFinishIncludedInVacation()
                                _todaysFinishIncludedInVacation.EmployeeBasicDetails = row.employee.BasicDetails
                                _todaysFinishIncludedInVacation.UnitID = row.dailySheets.FirstOrDefault().employee.UnitID
                                _todaysFinishIncludedInVacation.UnitName = row.dailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitName
                                _todaysFinishIncludedInVacation.UnitNameAlternate = row.dailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitNameAlternate
                                _todaysFinishIncludedInVacation.OccupationCode = row.dailySheets.FirstOrDefault().employee.OccupationCode
                                _todaysFinishIncludedInVacation.OccupationName = row.dailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationName
                                _todaysFinishIncludedInVacation.OccupationNameAlternate = row.dailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationNameAlternate
                                _todaysFinishIncludedInVacation.GradeCode = row.dailySheets.FirstOrDefault().employee.GradeCode
                                _todaysFinishIncludedInVacation.GradeName = row.dailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeName
                                _todaysFinishIncludedInVacation.GradeNameAlternate = row.dailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeNameAlternate
                                _todaysFinishIncludedInVacation.EmployeeTypeCode = row.dailySheets.FirstOrDefault().employee.EmployeeTypeCode
                                _todaysFinishIncludedInVacation.EmployeeTypeName = row.dailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeName
                                _todaysFinishIncludedInVacation.EmployeeTypeNameAlternate = row.dailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeNameAlternate
                                _todaysFinishIncludedInVacation.Closed = row.dailySheets.FirstOrDefault().FirstArrival.Closed
                                _todaysFinishIncludedInVacation.LeaveName = If(row.vacationTypeCode Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveName)
                                _todaysFinishIncludedInVacation.LeaveNameAlternate = If(row.vacationTypeCode Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.VacationType.LeaveNameAlternate)
                                _todaysFinishIncludedInVacation.CheckInDate = row.dailySheets.FirstOrDefault().FirstArrival.StartDateTime
                                _todaysFinishIncludedInVacation.CheckInDeviceNumber = row.dailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber
                                _todaysFinishIncludedInVacation.CheckInDeviceName = If(row.dailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.StartDevice.DeviceName)
                                _todaysFinishIncludedInVacation.CheckInDeviceNameAlternate = If(row.dailySheets.FirstOrDefault().FirstArrival.StartDeviceNumber Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.StartDevice.DeviceNameAlternate)
                                _todaysFinishIncludedInVacation.CheckOutDate = row.dailySheets.FirstOrDefault().FirstArrival.EndDateTime
                                _todaysFinishIncludedInVacation.CheckOutDeviceNumber = row.dailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber
                                _todaysFinishIncludedInVacation.CheckOutDeviceName = If(row.dailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.EndDevice.DeviceName)
                                _todaysFinishIncludedInVacation.CheckOutDeviceNameAlternate = If(row.dailySheets.FirstOrDefault().FirstArrival.EndDeviceNumber Is Nothing, Nothing, row.dailySheets.FirstOrDefault().FirstArrival.EndDevice.DeviceNameAlternate)
                                ' FromDate repeats the check-out time, so the reported range
                                ' starts where the first arrival ended and runs to the sheet's
                                ' end. The Where above keeps only rows where these two differ.
                                _todaysFinishIncludedInVacation.FromDate = row.dailySheets.FirstOrDefault().FirstArrival.EndDateTime
                                _todaysFinishIncludedInVacation.ToDate = row.dailySheets.FirstOrDefault().EndDateTime
                                Return _todaysFinishIncludedInVacation
                            End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.TodaysFinishIncludedInVacation, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#End Region

#Region "4_4_MissionMonitoring"

#Region "4_4_4_TomorrowMission"

        ''' <summary>
        ''' Lists employees whose first sheet for nextDate has a first arrival with the requested
        ''' MissionDestinationCode. Each row carries the destination's names and the sheet's start
        ''' and end. Sheets come from GetNextTKDailySheetsData rather than the today query.
        ''' </summary>
        Public Function GetTomorrowMission(nextDate As Date,
                                           missionDestinationCode As String,
                                           includeEmployeeSubordinates As Boolean,
                                           userNumber As Integer,
                                           adminUnitNumber As Integer?,
                                           containsEmployeeNumber As Integer?,
                                           searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion),
                                           orderBy As IEnumerable(Of Entities.Extensions.OrderByOption),
                                           isReversedOrder As Boolean,
                                           startRowIndex As Integer,
                                           pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.TomorrowMission) _
                                           Implements ITK.GetTomorrowMission

            Dim employees = ContextManager.GetDistinctEmployeesData(includeEmployeeSubordinates, userNumber, adminUnitNumber, containsEmployeeNumber, searchCriteria, orderBy, isReversedOrder, startRowIndex, pageSize)

            ' After the Where keeps matching codes, the Join to mission destinations on the same
            ' code adds the names. An employee whose code has no destination row is dropped.
            Return _
                employees _
                .Groups _
                    .GroupJoin(ContextManager.GetNextTKDailySheetsData(employees.Rows.Select(Function(row) row.employee.EmployeeNumber), nextDate, 1, {"CardNumber"}),
                               Function(e) e.BasicDetails.CardNumber,
                               Function(s) s.TKTransactionsArchive.CardNumber,
                               Function(employee, nextDailySheets)
                                   ' row.missionDestinationCode is the first arrival's code; the
                                   ' Where below compares it with the parameter of the same name.
                                   Return New With {employee, nextDailySheets, .missionDestinationCode = nextDailySheets.FirstOrDefault().FirstArrival.MissionDestinationCode}
                               End Function) _
                    .Where(Function(row) row.missionDestinationCode = missionDestinationCode) _
                    .Join(ContextManager.GetMissionDestinationsData,
                          Function(e) e.nextDailySheets.FirstOrDefault().FirstArrival.MissionDestinationCode,
                          Function(d) d.MissionDestinationCode,
                          Function(e, d)
                              ' e is the whole earlier row; nextDailySheets is copied beside it,
                              ' and d is the matched destination.
                              Return New With {e, e.nextDailySheets, d}
                          End Function) _
                    .Select(Function(row)
                                ' Fields come from the first next-day sheet, and mission names
                                ' from d. FromDate and ToDate are the sheet's own StartDateTime
                                ' and EndDateTime, not the first arrival's.
                                Dim _tomorrowMission = New Monitor.TomorrowMission()
                                _tomorrowMission.EmployeeBasicDetails = row.e.employee.BasicDetails
                                _tomorrowMission.UnitID = row.nextDailySheets.FirstOrDefault().employee.UnitID
                                _tomorrowMission.UnitName = row.nextDailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitName
                                _tomorrowMission.UnitNameAlternate = row.nextDailySheets.FirstOrDefault().employee.UnitOccupation.AdminUnit.UnitNameAlternate
                                _tomorrowMission.OccupationCode = row.nextDailySheets.FirstOrDefault().employee.OccupationCode
                                _tomorrowMission.OccupationName = row.nextDailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationName
                                _tomorrowMission.OccupationNameAlternate = row.nextDailySheets.FirstOrDefault().employee.UnitOccupation.Occupation.OccupationNameAlternate
                                _tomorrowMission.GradeCode = row.nextDailySheets.FirstOrDefault().employee.GradeCode
                                _tomorrowMission.GradeName = row.nextDailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeName
                                _tomorrowMission.GradeNameAlternate = row.nextDailySheets.FirstOrDefault().employee.OccupationGrade.Grade.GradeNameAlternate
                                _tomorrowMission.EmployeeTypeCode = row.nextDailySheets.FirstOrDefault().employee.EmployeeTypeCode
                                _tomorrowMission.EmployeeTypeName = row.nextDailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeName
                                _tomorrowMission.EmployeeTypeNameAlternate = row.nextDailySheets.FirstOrDefault().employee.EmployeeType.EmployeeTypeNameAlternate
                                ' Closed is read from the first arrival of the next-day sheet, as
                                ' the other views read it from today's.
                                _tomorrowMission.Closed = row.nextDailySheets.FirstOrDefault().FirstArrival.Closed
                                _tomorrowMission.MissionName = row.d.MissionDestinationName
                                _tomorrowMission.MissionNameAlternate = row.d.MissionDestinationNameAlternate
                                _tomorrowMission.FromDate = row.nextDailySheets.FirstOrDefault().StartDateTime
                                _tomorrowMission.ToDate = row.nextDailySheets.FirstOrDefault().EndDateTime
                                Return _tomorrowMission
                            End Function).OrderBy(orderBy, functionsMaps.Views.Attendance.Monitor.TomorrowMission, isReversedOrder, startRowIndex, pageSize)

        End Function

#End Region

#End Region

#End Region

    End Class

End Namespace
