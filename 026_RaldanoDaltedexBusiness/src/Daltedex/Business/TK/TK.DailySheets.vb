Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.TK

    ''' <summary>
    ''' Two lookups of one employee's day that the Daltedex TK and HR files of 008 and 014 call,
    ''' as the Bayan line's TK has them: the employee's daily sheet of a date, and the
    ''' shift scheduled for the employee on a date.
    ''' </summary>
    Partial Public Class TK

        ''' <summary>
        ''' The employee's daily sheet of the date, or Nothing. HR calls it through the contract
        ''' (HR.AttendanceRetract).
        ''' </summary>
        Public Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TargetDate As Date) As TKDailySheet Implements Interfaces.TK.ITK.GetTKDailySheet
            Return GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)
        End Function

        ''' <summary>
        ''' The employee's daily sheet of the date, or Nothing, as the swipe-in check (TK.ProcessDeviceRecord) reads it.
        ''' </summary>
        Private Function GetTKDailyRecordByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TargetDate As Date) As TKDailySheet
            Return GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)
        End Function

        ''' <summary>
        ''' The shift on the employee's daily sheet of the date, else the employee's default shift;
        ''' Nothing when neither names one.
        ''' </summary>
        Private Function GetEmployeeScheduledShift(ByVal Employee As Employee, ByVal TargetDate As Date) As TKShift
            Dim Sheet = GetEmployeeAttendanceSheetByDate(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, TargetDate)
            Dim ShiftCode As String = If(Sheet IsNot Nothing AndAlso Not String.IsNullOrEmpty(Sheet.ShiftCode), Sheet.ShiftCode, Employee.DefaultShiftCode)
            If String.IsNullOrEmpty(ShiftCode) Then Return Nothing
            Return GetST().GetShift(Employee.ClusterCode, Employee.PropertyCode, ShiftCode)
        End Function

    End Class

End Namespace
