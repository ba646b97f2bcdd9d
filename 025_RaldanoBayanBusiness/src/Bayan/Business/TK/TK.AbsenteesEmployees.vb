' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Persistence
Imports System.Data.Entity

Namespace Bayan.Business.TK

    Partial Public Class TK

    ''' <summary>
    ''' Results are lazy: the filters below run each time the returned sequence is enumerated,
    ''' against the lists loaded here.
    ''' </summary>
    Private Function GetAbsetneesEmployees(ClusterCode As String,
                                           PropertyCode As String,
                                           CurrentDate As Date) As IEnumerable(Of Employee)


        Dim TKRecordStartDate = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate)
        ' Checked once for the whole property; on a public holiday every employee fails the filter
        ' and the result is empty.
        Dim IsPublicHoliday As Boolean = Me.IsPublicHoliday(ClusterCode, PropertyCode, CurrentDate.Date)
        Dim RegularVacationByDate = Me.GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)
        Dim TKDailySheetByDate = Me.GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
        Dim SecurityBusiness = GetST()
        Dim OffDayvacationType = SecurityBusiness.GetAttendanceSetup(ClusterCode, PropertyCode).OffdayVacationTypeCode

        Dim EmployeeIsEarly = GetEarlyDepartureEmployees(ClusterCode, PropertyCode, CurrentDate)

        'CurrentEmployee Not in TKD and TkR and hd And V And Termination 

        ' Filtered in memory: the record and vacation look-ups per employee would make the store
        ' join with APPLY, which SQLite does not do.
        Dim UnplannedLeave = From Employee In SecurityBusiness.GetEmployees(ClusterCode, PropertyCode, False).AsEnumerable()
                             Where CBool(Employee.AttendanceRecord AndAlso Employee.StartDate <= CurrentDate.Date) _
                             AndAlso (Employee.TerminationDate Is Nothing OrElse Employee.TerminationDate > CurrentDate) _
                             AndAlso TKRecordStartDate.Where(Function(x) x.EmployeeNumber = Employee.EmployeeNumber).FirstOrDefault() Is Nothing _
                             AndAlso IsPublicHoliday = False _
                             AndAlso RegularVacationByDate.Any(Function(x) x.EmployeeNumber = Employee.EmployeeNumber) = False
                             Select Employee

        ' Employees without a daily sheet for the day, with leave added, or with no shift on the
        ' sheet are not counted absent.
        Dim AbsentEmployees = From Employee In UnplannedLeave.AsEnumerable()
                              Let TKDailySheet = TKDailySheetByDate.FirstOrDefault(Function(x) x.EmployeeNumber = Employee.EmployeeNumber)
                              Let TKShift = If(TKDailySheet Is Nothing, Nothing, TKDailySheet.TKShift)
                              Where TKDailySheet IsNot Nothing AndAlso TKDailySheet.VacationAddedByHR = False _
                              AndAlso TKShift IsNot Nothing
                              Select Employee


        ' Each employee scans the loaded lists linearly.
        Return AbsentEmployees
    End Function

    End Class

End Namespace
