' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities
Imports Raldano.Core
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Business.TK

    Partial Public Class TK

        ''' <summary>
        ''' Maps each employee that GetAbsetneesEmployees returns to a summarized row of employee
        ''' number and BasicDetails.Create's details. ToList builds the list at once, so the
        ''' employee query runs here.
        ''' </summary>
        Private Function CreateAbsetneesEmployeesView(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of Views.HR.EmployeeProfile.SummarizedMainDetails)
            Return (From Employee In GetAbsetneesEmployees(ClusterCode, PropertyCode, CurrentDate)
                    Select New Views.HR.EmployeeProfile.SummarizedMainDetails With {.EmployeeNumber = Employee.EmployeeNumber,
                         .BasicDetails = BasicDetails.Create(Employee)}).ToList
        End Function
        Private Function CreateAttendeesEmployeesView(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of Monitor.MainDetails)
            Dim TKRecords = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate)

            ' AsEnumerable moves the mapping into memory so BasicDetails.Create can run per
            ' employee. Each employee is also paired with his first TK record active on the date,
            ' which costs one FirstOrDefault on the TKRecords query per employee. The row built
            ' holds the employee number and basic details.
            Return (From Employee In GetAttendeesEmployees(ClusterCode, PropertyCode, CurrentDate).AsEnumerable
                    Select New With {.Employee = Employee, .TKRecord = TKRecords.FirstOrDefault(Function(x) x.EmployeeNumber = Employee.EmployeeNumber)}).
                   Select(Function(x) New Monitor.MainDetails With {.EmployeeNumber = x.Employee.EmployeeNumber,
                        .BasicDetails = BasicDetails.Create(x.Employee)}).ToList
        End Function
        ''' <summary>
        ''' Same mapping as the absentees view, over the employees that GetOffdutyEmployees returns.
        ''' </summary>
        Private Function CreateOffDutyEmployeesView(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of Views.HR.EmployeeProfile.SummarizedMainDetails)
            Return (From Employee In GetOffdutyEmployees(ClusterCode, PropertyCode, CurrentDate)
                    Select New Views.HR.EmployeeProfile.SummarizedMainDetails With {.EmployeeNumber = Employee.EmployeeNumber,
                         .BasicDetails = BasicDetails.Create(Employee)}).ToList
        End Function
        ''' <summary>
        ''' Keeps the same employees GetOnLeaveEmployees keeps and turns each into a monitor row of
        ''' employee number and basic details. Its filter must match that method's clause for
        ''' clause, so a change to one belongs in both.
        ''' </summary>
        Private Function CreateOnLeaveEmployeesView(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of Monitor.MainDetails)
            Dim TheST = GetST()
            Dim TKRecords = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate)
            Dim VacationRequests = GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)
            Dim TKDailySheetView = GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
            ' Worked out once for the date. On a public holiday every employee fails Not IsPH, so
            ' the view comes back empty.
            Dim IsPH = IsPublicHoliday(ClusterCode, PropertyCode, CurrentDate.Date)
            ' This is the attendance setup's OffdayVacationTypeCode. A daily sheet whose PayCode
            ' equals it is left out even when its status is Leave.
            Dim TKCalendar = TheST.GetAttendanceSetup(ClusterCode, PropertyCode).OffdayVacationTypeCode

            ' Runs in memory over the property's employees, looking up the first daily sheet and
            ' first TK record with each one's employee number. An employee is kept when he keeps
            ' attendance records, started on or before CurrentDate and is not terminated before
            ' it. His sheet must also have a status that parses to Leave and be neither Final nor
            ' PreFinal. The start and termination checks use CurrentDate with its time, while the
            ' vacation and holiday look-ups use only its date part.
            Return (From Employee As Employee In GetST().GetEmployees(ClusterCode, PropertyCode, False).AsEnumerable
                    Let DailySheet = TKDailySheetView.FirstOrDefault(Function(x) x.EmployeeNumber = Employee.EmployeeNumber),
                        Record = TKRecords.FirstOrDefault(Function(x) x.EmployeeNumber = Employee.EmployeeNumber),
                        Shift = If(Record IsNot Nothing, Record.TKShift, Nothing),
                        Details = BasicDetails.Create(Employee)
                    Where Employee.AttendanceRecord AndAlso
                          Employee.StartDate <= CurrentDate AndAlso
                          (Employee.TerminationDate Is Nothing OrElse
                           Employee.TerminationDate >= CurrentDate) AndAlso
                          DailySheet IsNot Nothing AndAlso DailySheet.TransactionStatusCode IsNot Nothing AndAlso
                          CType([Enum].Parse(GetType(Enums.TKDailySheetRecordTransactionStatus),
                          DailySheet.TransactionStatusCode), Enums.TKDailySheetRecordTransactionStatus) =
                         Enums.TKDailySheetRecordTransactionStatus.Leave AndAlso
                         DailySheet.Status <> Enums.TKDailySheetStatus.Final AndAlso
                         DailySheet.Status <> Enums.TKDailySheetStatus.PreFinal AndAlso
                         DailySheet.PayCode <> TKCalendar AndAlso
                         Not IsPH
                    Select New Monitor.MainDetails With {.EmployeeNumber = Employee.EmployeeNumber,
                                                         .BasicDetails = Details}).ToList
        End Function
        Private Function CreateOnVacationEmployeesView(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of Monitor.OnVacation)
            Dim VacationRequests = GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)
            ' Pairs each employee from GetOnVacationEmployees, in memory, with the first covering
            ' regular vacation that has his employee number, which is one FirstOrDefault query per
            ' employee. The row built holds the employee number and basic details.
            Return (From Employee In GetOnVacationEmployees(ClusterCode, PropertyCode, CurrentDate)
                   Select New With {.Employee = Employee, .EmployeeVacation = VacationRequests.FirstOrDefault(Function(x) x.EmployeeNumber = Employee.EmployeeNumber), .CurrentDate = CurrentDate}).
                   Select(Function(x) New Monitor.OnVacation With {.EmployeeNumber = x.Employee.EmployeeNumber,
                          .BasicDetails = BasicDetails.Create(x.Employee)}).ToList
        End Function
        ''' <summary>
        ''' Get the employees who are on leave on the current date
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        ''' <param name="CurrentDate">Current Date</param>
        ''' <returns>Employees</returns>
        ''' <remarks>Query Helper</remarks>
        Private Function GetOnLeaveEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CurrentDate As Date) As IEnumerable(Of Employee)
            ' TheST is fetched once and reused for both the attendance setup and the employee
            ' look-ups.
            Dim TheST = GetST()
            Dim TKRecords = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate)
            Dim VacationRequests = GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)
            Dim TKDailySheetView = GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
            ' On a public holiday the filter below drops every employee, so the result is empty.
            Dim IsPH = IsPublicHoliday(ClusterCode, PropertyCode, CurrentDate.Date)
            ' Sheets whose PayCode equals this off-day vacation type code are not counted as
            ' leave.
            Dim TKCalendar = TheST.GetAttendanceSetup(ClusterCode, PropertyCode).OffdayVacationTypeCode


            ' This filter must stay in step with CreateOnLeaveEmployeesView, or the view and this
            ' helper will disagree about who is on leave. The daily sheet is matched with
            ' FirstOrDefault, so only the first sheet per employee counts, and an employee without
            ' a sheet is dropped. The null checks must come before Enum.Parse, because AndAlso then
            ' skips the parse when there is no sheet or no transaction status on it. Enum.Parse
            ' throws when TransactionStatusCode names no member of the enum.
            Dim onLeave As IEnumerable(Of Employee) = (From Employee As Employee In TheST.GetEmployees(ClusterCode, PropertyCode, False).AsEnumerable
                                                       Let DailySheet = TKDailySheetView.FirstOrDefault(Function(x) x.EmployeeNumber = Employee.EmployeeNumber),
                                                           Shift = If(DailySheet IsNot Nothing, DailySheet.TKShift, Nothing)
                                                       Where Employee.AttendanceRecord AndAlso
                                                             Employee.StartDate <= CurrentDate AndAlso
                                                             (Employee.TerminationDate Is Nothing OrElse
                                                              Employee.TerminationDate >= CurrentDate) AndAlso
                                                             DailySheet IsNot Nothing AndAlso DailySheet.TransactionStatusCode IsNot Nothing AndAlso
                                                             CType([Enum].Parse(GetType(Enums.TKDailySheetRecordTransactionStatus),
                                                             DailySheet.TransactionStatusCode), Enums.TKDailySheetRecordTransactionStatus) =
                                                            Enums.TKDailySheetRecordTransactionStatus.Leave AndAlso
                                                            DailySheet.Status <> Enums.TKDailySheetStatus.Final AndAlso
                                                            DailySheet.Status <> Enums.TKDailySheetStatus.PreFinal AndAlso
                                                            DailySheet.PayCode <> TKCalendar AndAlso
                                                            Not IsPH
                                                       Select Employee)

            ' The query is deferred. Each time the caller enumerates it, it re-enumerates the
            ' employees from GetEmployees and reruns the per-employee daily sheet look-ups and
            ' Enum.Parse, so enumerating twice does all that work twice.
            Return onLeave

        End Function
        ''' <summary>
        ''' Get the employees who are on vacation on the current date
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        ''' <param name="CurrentDate">Current Date</param>
        ''' <returns>Employees</returns>
        ''' <remarks>Query Helper</remarks>
        Private Function GetOnVacationEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CurrentDate As Date) As IEnumerable(Of Employee)
            Dim TheST = GetST()
            ' Regular vacations covering the date part of CurrentDate are the only thing that
            ' marks an employee as on vacation here; daily sheets and public holidays are not
            ' consulted.
            Dim VacationRequests = GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)

            ' An employee is kept when he keeps attendance records, started on or before
            ' CurrentDate and is not terminated before it. At least one covering vacation must
            ' also carry his employee number; if several do, he still appears once.
            Dim Result = (From Employee In TheST.GetEmployees(ClusterCode, PropertyCode, False)
                          Where Employee.AttendanceRecord AndAlso
                                Employee.StartDate <= CurrentDate AndAlso
                                (Employee.TerminationDate Is Nothing OrElse Employee.TerminationDate >= CurrentDate) AndAlso
                                VacationRequests.Any(Function(x) x.EmployeeNumber = Employee.EmployeeNumber)
                          Select Employee)
            ' AsEnumerable makes whatever the caller chains next run in memory, and nothing is
            ' read until the result is enumerated.
            Return Result.AsEnumerable
        End Function

    End Class

End Namespace
