' Works out which employees count as absent on a given date. It loads that date's TK records, the
' public-holiday flag, regular vacations and daily sheets, then filters the ST employee list in
' two LINQ passes. The first pass keeps active employees with no attendance or leave entry. The
' second keeps those scheduled on a daily sheet.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Persistence
Imports System.Data.Entity

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

    ''' <summary>
    ''' An employee qualifies only if every test passes, so on a public holiday the result is always
    ''' empty.
    ''' </summary>
    Private Function GetAbsetneesEmployees(ClusterCode As String,
                                           PropertyCode As String,
                                           CurrentDate As Date) As IEnumerable(Of Employee)


        ' CurrentDate goes in here with its time part, while the holiday and vacation lookups get
        ' CurrentDate.Date.
        Dim TKRecordStartDate = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate)
        Dim IsPublicHoliday As Boolean = Me.IsPublicHoliday(ClusterCode, PropertyCode, CurrentDate.Date)
        Dim RegularVacationByDate = Me.GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)
        Dim TKDailySheetByDate = Me.GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
        Dim SecurityBusiness = GetST()
        Dim OffDayvacationType = SecurityBusiness.GetAttendanceSetup(ClusterCode, PropertyCode).OffdayVacationTypeCode

        Dim EmployeeIsEarly = GetEarlyDepartureEmployees(ClusterCode, PropertyCode, CurrentDate)

        'CurrentEmployee Not in TKD and TkR and hd And V And Termination 

        Dim UnplannedLeave = From Employee In SecurityBusiness.GetEmployees(ClusterCode, PropertyCode, False)
                             Where CBool(Employee.AttendanceRecord AndAlso Employee.StartDate <= CurrentDate.Date) _
                             AndAlso (Employee.TerminationDate Is Nothing OrElse Employee.TerminationDate > CurrentDate) _
                             AndAlso TKRecordStartDate.Where(Function(x) x.EmployeeNumber = Employee.EmployeeNumber).FirstOrDefault() Is Nothing _
                             AndAlso IsPublicHoliday = False _
                             AndAlso RegularVacationByDate.Any(Function(x) x.EmployeeNumber = Employee.EmployeeNumber) = False
                             Select Employee

        ' An employee without a daily sheet drops out. Only the first matching sheet is checked,
        ' and it needs VacationLeaveAddition equal to vbFalse (0) and a shift. For example, a
        ' sheet with no TKShift excludes the employee.
        Dim AbsentEmployees = From Employee In UnplannedLeave.AsEnumerable()
                              Let TKDailySheet = TKDailySheetByDate.FirstOrDefault(Function(x) x.EmployeeNumber = Employee.EmployeeNumber)
                              Let TKShift = If(TKDailySheet Is Nothing, Nothing, TKDailySheet.TKShift)
                              Where TKDailySheet IsNot Nothing AndAlso TKDailySheet.VacationLeaveAddition = vbFalse _
                              AndAlso TKShift IsNot Nothing
                              Select Employee


        ' The result is a deferred query, so the filters run each time the caller enumerates it.
        Return AbsentEmployees
    End Function


End Class
End Namespace
