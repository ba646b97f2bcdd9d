' Builds the attendance-monitor views and counts for one location. Each public method first
' expands ClusterCode and LocationID into the location's properties through GetLocationProperties.
' Most methods then call a per-property helper for each property and join the results into one
' list, or add the per-property counts into one total. The error-log methods differ: they pass the
' whole list of property codes in a single call. The single-employee view first checks leave
' status, then reads the employee's TK record and the Employee entity, and merges both into one
' MainDetails row.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Details
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Monitor
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Statistics.Details
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Statistics.Summary.Details
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Statistics.Summary.Ratios
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Statistics.Summary

Namespace Bayan.Business.TK


    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements Interfaces.TK.ITK
#Region "Attendance Monitor"
#Region "Views"

        ''' <summary>
        ''' Returns at most Count error-log rows for every property of the location, in the order
        ''' the list-based overload returns them. Take stops early without error, so a Count larger
        ''' than the result returns everything, and a Count of zero or less returns an empty list.
        ''' </summary>
        Public Function GetAttendanceMonitorErrorLogView(ClusterCode As String, LocationID As Integer, ByVal CurrentDate As Date, Count As Integer) As List(Of ErrorLog) Implements Interfaces.TK.ITK.GetAttendanceMonitorErrorLogView
            Dim Result As List(Of ErrorLog)

            ' The overload takes plain property codes rather than TKLocationProperty objects, so
            ' only the codes are projected out.
            Dim FullPropertyCodeList = GetLocationProperties(ClusterCode, LocationID).Select(Function(P) P.PropertyCode).ToList

            Result = GetAttendanceMonitorErrorLogView(ClusterCode, FullPropertyCodeList, CurrentDate)
            ' The overload's full result is built before Take cuts it, so a small Count does not
            ' reduce the work done by the query.
            Return Result.Take(Count).ToList
        End Function

        ''' <summary>
        ''' Joins the on-leave rows of every property of the location, keeping the properties in the
        ''' order GetLocationProperties returns them.
        ''' </summary>
        Public Function GetOnLeaveEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of Entities.Extensions.Views.Attendance.Monitor.MainDetails) Implements Interfaces.TK.ITK.GetOnLeaveEmployeesView
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)

            Dim Result As New List(Of Monitor.MainDetails)
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result.AddRange(CreateOnLeaveEmployeesView(ClusterCode, [Property].PropertyCode, CurrentDate).ToList)
            Next
            ' Renumbers the joined rows 1..n, so IDs are unique across properties. For example, 3
            ' rows from the first property and 2 from the second get IDs 1 to 5. Any ID set by
            ' CreateOnLeaveEmployeesView is overwritten. An empty list skips the loop, because 0
            ' To -1 runs no passes.
            For i = 0 To Result.Count - 1
                Result(i).ID = i + 1
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Joins the per-property vacation rows. Unlike the on-leave and attendee views, it does
        ''' not renumber IDs, so each row keeps whatever ID CreateOnVacationEmployeesView gave it.
        ''' </summary>
        Public Function GetOnVacationEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of OnVacation) Implements Interfaces.TK.ITK.GetOnVacationEmployeesView
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)

            Dim Result As New List(Of OnVacation)
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result.AddRange(CreateOnVacationEmployeesView(ClusterCode, [Property].PropertyCode, CurrentDate).ToList)
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Joins the per-property absentee rows without renumbering. IDs are therefore left exactly
        ''' as CreateAbsetneesEmployeesView set them.
        ''' </summary>
        Public Function GetAbsetneesEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of SummarizedMainDetails) Implements Interfaces.TK.ITK.GetAbsetneesEmployeesView
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)

            Dim Result As New List(Of SummarizedMainDetails)
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result.AddRange(CreateAbsetneesEmployeesView(ClusterCode, [Property].PropertyCode, CurrentDate).ToList)
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Joins the attendee rows of all properties, then renumbers ID from 1 in joined order, in
        ''' the same way as the on-leave view.
        ''' </summary>
        Public Function GetattendeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of Entities.Extensions.Views.Attendance.Monitor.MainDetails) Implements Interfaces.TK.ITK.GetattendeesView
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)

            Dim Result As New List(Of Monitor.MainDetails)
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result.AddRange(CreateAttendeesEmployeesView(ClusterCode, [Property].PropertyCode, CurrentDate).ToList)
            Next
            For i = 0 To Result.Count - 1
                Result(i).ID = i + 1
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Joins the per-property off-duty rows without renumbering IDs.
        ''' </summary>
        Public Function GetOffDutyView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of SummarizedMainDetails) Implements Interfaces.TK.ITK.GetOffDutyView
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)

            Dim Result As New List(Of SummarizedMainDetails)
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result.AddRange(CreateOffDutyEmployeesView(ClusterCode, [Property].PropertyCode, CurrentDate).ToList)
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Adds up the on-leave count of each property. The count comes from GetOnLeaveEmployees,
        ''' not from the view builder, so this total and the length of GetOnLeaveEmployeesView come
        ''' from different helpers. A location with no properties returns 0.
        ''' </summary>
        Public Function GetOnLeaveCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetOnLeaveCount
            Dim Result As Integer
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)
            Result = 0
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result += GetOnLeaveEmployees(ClusterCode, [Property].PropertyCode, CurrentDate).Count
            Next
            Return Result
        End Function
        Public Function GetOnVacationCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetOnVacationCount
            Dim Result As Integer
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)
            ' Only this count truncates CurrentDate to midnight before the per-property calls. A
            ' value such as 14:30 on a given day is therefore passed as 00:00 of that day. The
            ' other counts and views pass the time part through unchanged.
            CurrentDate = CurrentDate.Date
            Result = 0
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result += GetOnVacationEmployees(ClusterCode, [Property].PropertyCode, CurrentDate).Count
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Adds up the per-property absentee counts taken from GetAbsetneesEmployees. The result is
        ''' 0 when the location has no properties.
        ''' </summary>
        Public Function GetAbsetneesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetAbsetneesCount
            Dim Result As Integer
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)
            Result = 0
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result += GetAbsetneesEmployees(ClusterCode, [Property].PropertyCode, CurrentDate).Count
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Adds up the per-property attendee counts taken from GetAttendeesEmployees, rather than
        ''' from the view builder used by GetattendeesView.
        ''' </summary>
        Public Function GetAttendeesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetAttendeesCount
            Dim Result As Integer
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)
            Result = 0
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result += GetAttendeesEmployees(ClusterCode, [Property].PropertyCode, CurrentDate).Count
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Adds up the per-property off-duty counts taken from GetOffdutyEmployees.
        ''' </summary>
        Public Function GetOffDutyCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetOffDutyCount
            Dim Result As Integer
            Dim FullPropertyList As List(Of TKLocationProperty) = GetLocationProperties(ClusterCode, LocationID)
            Result = 0
            For Each [Property] As TKLocationProperty In FullPropertyList
                Result += GetOffdutyEmployees(ClusterCode, [Property].PropertyCode, CurrentDate).Count
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Counts error logs with one call over all the location's property codes, in the same way
        ''' as the error-log view. No Take limit is applied here, so this count can be larger than
        ''' the number of rows the view returns.
        ''' </summary>
        Public Function GetTKErrorLogsCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetTKErrorLogsCount
            Dim Result As Integer
            Dim FullPropertyCodeList = GetLocationProperties(ClusterCode, LocationID).Select(Function(P) P.PropertyCode).ToList

            Result = GetTKErrorLogs(ClusterCode, FullPropertyCodeList, CurrentDate).Count
            Return Result
        End Function
        ''' <summary>
        ''' Joins the early-departure rows of each property, then renumbers ID from 1 across the
        ''' joined list. IDs stay unique when several properties contribute rows.
        ''' </summary>
        Public Function GetEarlyDepartureEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of EarlyDeparture) Implements Interfaces.TK.ITK.GetEarlyDepartureEmployeesView
            Dim FullPropertyCodeList = GetLocationProperties(ClusterCode, LocationID).Select(Function(P) P.PropertyCode).ToList
            Dim Result As New List(Of EarlyDeparture)
            ' Loops over the projected property codes directly, because GetEarlyDepartureEmployees
            ' takes a code rather than a TKLocationProperty.
            For Each PropertyCode As String In FullPropertyCodeList
                Result.AddRange(GetEarlyDepartureEmployees(ClusterCode, PropertyCode, CurrentDate))
            Next
            For i = 0 To Result.Count - 1
                Result(i).ID = i + 1
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Same join-and-renumber pattern as the early-departure view, applied to late arrivals.
        ''' </summary>
        Public Function GetLateArrivalEmployeesView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As List(Of LateArrival) Implements Interfaces.TK.ITK.GetLateArrivalEmployeesView
            Dim FullPropertyCodeList = GetLocationProperties(ClusterCode, LocationID).Select(Function(P) P.PropertyCode).ToList
            Dim Result As New List(Of LateArrival)
            For Each PropertyCode As String In FullPropertyCodeList
                Result.AddRange(GetLateArrivalEmployees(ClusterCode, PropertyCode, CurrentDate))
            Next
            For i = 0 To Result.Count - 1
                Result(i).ID = i + 1
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Adds up GetLateArrivalCount for each property code. It uses the dedicated count helper
        ''' instead of counting the rows that GetLateArrivalEmployees returns.
        ''' </summary>
        Public Function GetLateArrivalEmployeesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetLateArrivalEmployeesCount
            Dim FullPropertyCodeList = GetLocationProperties(ClusterCode, LocationID).Select(Function(P) P.PropertyCode).ToList
            Dim Result As Integer = 0
            For Each PropertyCode As String In FullPropertyCodeList
                Result += GetLateArrivalCount(ClusterCode, PropertyCode, CurrentDate)
            Next
            Return Result
        End Function
        ''' <summary>
        ''' Adds up GetEarlyDepartureCount for each property code, giving 0 when the location has no
        ''' properties.
        ''' </summary>
        Public Function GetEarlyDepartureEmployeesCount(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date) As Integer Implements Interfaces.TK.ITK.GetEarlyDepartureEmployeesCount
            Dim FullPropertyCodeList = GetLocationProperties(ClusterCode, LocationID).Select(Function(P) P.PropertyCode).ToList
            Dim Result As Integer = 0
            For Each PropertyCode As String In FullPropertyCodeList
                Result += GetEarlyDepartureCount(ClusterCode, PropertyCode, CurrentDate)
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Builds one employee's monitor row for one property and day. The TK record fields are
        ''' copied only when a record is found for the chosen status.
        ''' </summary>
        Public Function GetEmployeeAttendanceInformationView(ByVal Clustercode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal CurrentDate As Date) As Entities.Extensions.Views.Attendance.Monitor.MainDetails Implements Interfaces.TK.ITK.GetEmployeeAttendanceInformationView
            ' The leave check decides which status code is used to look up the TK record. It is
            ' "C" when the employee is on leave that day and "A" otherwise. The lookup therefore
            ' depends on calling the leave check first.
            Dim Status As String = If(IsOnLeaveByEmployeeNumberView(Clustercode, PropertyCode, EmployeeNumber, CurrentDate), "C", "A")
            Dim TKRecord As TKRecord = GetTKRecordByEmployeeNumber(Clustercode, PropertyCode, EmployeeNumber, CurrentDate, Status)
            ' The employee's unit, occupation, grade and type names are read through navigation
            ' properties on this entity in both branches below.
            Dim Employee As Employee = GetEmployee(Clustercode, PropertyCode, EmployeeNumber)
            ' With no TK record, the row carries only profile data. Closed is False, the leave
            ' names are Nothing, and the check-in and check-out fields keep their defaults.
            If TKRecord Is Nothing Then
                Return New Monitor.MainDetails() With {.EmployeeBasicDetails = New BasicDetails() With {.ClusterCode = Clustercode, .PropertyCode = PropertyCode,
                                                             .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, .EmployeeStandardName = Employee.EmployeeStandardName,
                                                             .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullName = Employee.EmployeeFullName,
                                                             .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate},
                                       .UnitID = Employee.UnitID, .UnitName = Employee.UnitOccupation.AdminUnit.UnitName, .UnitNameAlternate = Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                                       .OccupationCode = Employee.OccupationCode, .OccupationName = Employee.UnitOccupation.Occupation.OccupationName, .OccupationNameAlternate = Employee.UnitOccupation.Occupation.OccupationNameAlternate, .GradeCode = Employee.GradeCode,
                                       .GradeName = Employee.OccupationGrade.Grade.GradeName, .GradeNameAlternate = Employee.OccupationGrade.Grade.GradeNameAlternate,
                                       .EmployeeTypeCode = Employee.EmployeeTypeCode, .EmployeeTypeName = Employee.EmployeeType.EmployeeTypeName, .Closed = False,
                                       .LeaveName = Nothing, .LeaveNameAlternate = Nothing}
            Else
                ' With a TK record, its Closed flag and its check-in and check-out data are
                ' copied. Leave names are read from VacationType only when VacationTypeCode is not
                ' blank or whitespace, and are Nothing otherwise. A device name is read only when
                ' its device number is not Nothing, so a missing check-out device gives Nothing
                ' names while the check-in side can still be filled.
                Return New Monitor.MainDetails() With {.EmployeeBasicDetails = New BasicDetails() With {.ClusterCode = Clustercode, .PropertyCode = PropertyCode,
                                                             .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, .EmployeeStandardName = Employee.EmployeeStandardName,
                                                             .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullName = Employee.EmployeeFullName,
                                                             .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate},
                                       .UnitID = Employee.UnitID, .UnitName = Employee.UnitOccupation.AdminUnit.UnitName, .UnitNameAlternate = Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                                       .OccupationCode = Employee.OccupationCode, .OccupationName = Employee.UnitOccupation.Occupation.OccupationName, .OccupationNameAlternate = Employee.UnitOccupation.Occupation.OccupationNameAlternate, .GradeCode = Employee.GradeCode,
                                       .GradeName = Employee.OccupationGrade.Grade.GradeName, .GradeNameAlternate = Employee.OccupationGrade.Grade.GradeNameAlternate,
                                       .EmployeeTypeCode = Employee.EmployeeTypeCode, .EmployeeTypeName = Employee.EmployeeType.EmployeeTypeName,
                                       .Closed = TKRecord.Closed, .LeaveName = If(String.IsNullOrWhiteSpace(TKRecord.VacationTypeCode), Nothing, TKRecord.VacationType.LeaveName), .LeaveNameAlternate = If(String.IsNullOrWhiteSpace(TKRecord.VacationTypeCode), Nothing, TKRecord.VacationType.LeaveNameAlternate),
                                       .CheckInDate = TKRecord.StartDate, .CheckInDeviceNumber = TKRecord.StartDeviceNumber, .CheckInDeviceName = If((TKRecord.StartDeviceNumber Is Nothing), Nothing, TKRecord.StartDevice.DeviceName), .CheckInDeviceNameAlternate = If((TKRecord.StartDeviceNumber Is Nothing), Nothing, TKRecord.StartDevice.DeviceNameAlternate),
                                       .CheckOutDate = TKRecord.EndDate, .CheckOutDeviceNumber = TKRecord.EndDeviceNumber, .CheckOutDeviceName = If((TKRecord.EndDeviceNumber Is Nothing), Nothing, TKRecord.EndDevice.DeviceName), .CheckOutDeviceNameAlternate = If((TKRecord.EndDeviceNumber Is Nothing), Nothing, TKRecord.EndDevice.DeviceNameAlternate)}

            End If

        End Function


#End Region
#End Region

    End Class
End Namespace
