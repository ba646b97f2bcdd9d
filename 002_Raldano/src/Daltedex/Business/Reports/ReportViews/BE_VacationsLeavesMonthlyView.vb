' Row shapes for monthly time reports, each extending EmployeeView with one report's figures:
' pending hours, leave entries with in and out times, overtime by date, and vacation amounts split
' by two record-type levels. Only the last can be copied. Its three clone members all end in a
' single MemberwiseClone call, so each makes a shallow copy whose own properties are strings or
' values.
Namespace Daltedex.Business.Reports.ReportViews

    Public Class MonthlyPendingHoursView
        Inherits EmployeeView

#Region " Properties "

        Public Property ApprovedHours As Decimal?
        Public Property GrantedHours As Decimal?
        Public Property DeductedHours As Decimal?
        Public Property PendingHours As Decimal?

#End Region

    End Class

    Public Class MonthlyLeavesView
        Inherits EmployeeView

#Region " Properties "

        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationHours As Decimal?
        ''' <summary>
        ''' Unlike the other hour figures NoOfHours is not nullable, so a row that never sets it
        ''' reads 0. DateIn is likewise required while DateOut may be Nothing.
        ''' </summary>
        Public Property NoOfHours As Decimal
        Public Property DateIn As Date
        Public Property TimeIn As TimeSpan?
        Public Property DateOut As Date?
        Public Property TimeOut As TimeSpan?
        Public Property TotalHours As Decimal?
        Public Property DeductedHours As Decimal?
        Public Property DeductedDays As Decimal?
        Public Property MaxMonthlyLeaveHours As Decimal?

#End Region

    End Class


    Public Class MonthlyOvertimeView
        Inherits EmployeeView

#Region " Properties "

        Public Property OvertimeHours As Decimal?
        Public Property ExtraHours As Decimal?
        Public Property TKDate As Date
        Public Property EndDate As String
        Public Property WeekDayName As String
        Public Property TKStartDate As String

#End Region

    End Class

    Public Class ReservedVacationsByMonthView
        Inherits EmployeeView
        Implements ICloneable


#Region " Properties "
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property RecordTypeLevel1Code As String
        Public Property RecordTypeLevel1Name As String
        Public Property RecordTypeLevel2Code As String
        Public Property RecordTypeLevel2Name As String
        Public Property Amount As Decimal
#End Region


#Region " Methods "

#Region " Clone "
        ''' <summary>
        ''' This is the typed copy. The DirectCast cannot fail, because MemberwiseClone keeps the
        ''' runtime type, which is this class or one derived from it.
        ''' </summary>
        Public Function Clone() As ReservedVacationsByMonthView
            Return DirectCast(ObjectClone(), ReservedVacationsByMonthView)
        End Function

        Public Function ObjectClone() As Object
            Return MemberwiseClone()
        End Function

        ''' <summary>
        ''' ICloneable.Clone is implemented privately. It returns the same shallow copy as Clone,
        ''' untyped.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
            Return ObjectClone()
        End Function
#End Region
#End Region
    End Class

End Namespace
