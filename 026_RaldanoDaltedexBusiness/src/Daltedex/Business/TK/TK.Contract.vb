Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.TK

    ''' <summary>
    ''' The ITK members that HR, PR and TK call and that TK did not hold yet.
    ''' </summary>
    Partial Public Class TK

        Public Function PublicHolidayExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TargetDate As Date) As Boolean Implements ITK.PublicHolidayExists
            Return IsPublicHoliday(ClusterCode, PropertyCode, TargetDate)
        End Function

        ''' <summary>
        ''' How many days of the period (both ends included) are off days for the employee.
        ''' </summary>
        Public Function GetEmployeeScheduledOffDaysCountOnPeriod(ByVal Employee As Employee, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date) As Integer Implements ITK.GetEmployeeScheduledOffDaysCountOnPeriod
            Return GetEmployeeScheduledOffDaysOnPeriod(Employee, PeriodStartDate, PeriodEndDate).Count
        End Function

        ''' <summary>
        ''' Recalculates every unapproved, unposted daily sheet of one property whose date falls
        ''' within DateFrom to DateTo, of the listed employees, or of EmployeeNumber, or of all.
        ''' Changes are saved only when Commit is True.
        ''' </summary>
        Public Sub SetAttendenceSheetProperities(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DateFrom As Date, ByVal DateTo As Date, Optional ByVal EmployeeNumber As String = Nothing, Optional ByVal EmployeeList As List(Of String) = Nothing, Optional ByVal Commit As Boolean = True) Implements ITK.SetAttendenceSheetProperities
            CurrentProperty = (From i In New PropertyPrst(DataContext).GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode).SingleOrDefault
            Dim TKDailySheetdb = New TKDailySheetPrst(DataContext)
            Dim TKDailySheetList As List(Of TKDailySheet)
            EmployeesList_ = EmployeeList
            AttendenceRecordsdb = New TKRecordPrst(DataContext)
            ClusterCode_ = ClusterCode
            PropertyCode_ = PropertyCode
            DateFrom_ = DateFrom
            DateTo_ = DateTo
            PayMonth_ = PayMonth
            EmployeeNumber_ = EmployeeNumber
            SetCommonVeriables()

            If EmployeeList IsNot Nothing Then
                TKDailySheetList = (From i In TKDailySheetdb.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.TKDate >= DateFrom AndAlso i.TKDate <= DateTo AndAlso i.Approved = False AndAlso i.Posted = False AndAlso EmployeeList.Contains(i.EmployeeNumber) Select i).ToList
            Else
                TKDailySheetList = (From i In TKDailySheetdb.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.TKDate >= DateFrom AndAlso i.TKDate <= DateTo AndAlso i.Approved = False AndAlso i.Posted = False AndAlso (EmployeeNumber Is Nothing OrElse i.EmployeeNumber = EmployeeNumber) Select i).ToList
            End If

            For Each Item In TKDailySheetList
                UpdateEmployeeDailySheet(Item)
            Next
            If Commit Then TKDailySheetdb.Commit()
        End Sub

    End Class

End Namespace
