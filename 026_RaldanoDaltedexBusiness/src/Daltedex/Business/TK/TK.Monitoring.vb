Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.Attendance
Imports Raldano.Daltedex.Interfaces.TK

Namespace Daltedex.Business.TK

    ''' <summary>
    ''' The attendance monitor operations. The first commit's TK.Queries.vb holds them, written
    ''' against a schema that is not there (TKTransactionsArchive, the sheet's FirstArrival, the
    ''' record's EffectiveDate/EffectiveTime/Device, ContextManager); it is left out of the build.
    ''' </summary>
    Partial Public Class TK

#Region "Not implemented in the first commit"

        Public Function GetTodaysLateArrival(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.LateArrival) Implements ITK.GetTodaysLateArrival
            Throw New NotImplementedException()
        End Function

        Public Function GetNowFingerprint(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.NowFingerprint) Implements ITK.GetNowFingerprint
            Throw New NotImplementedException()
        End Function

        Public Function GetImmediateLeave(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.ImmediateLeave) Implements ITK.GetImmediateLeave
            Throw New NotImplementedException()
        End Function

        Public Function GetTodaysAdminUnitDelayedArrival(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsUnitNumber As Integer?, delayMinutes As Integer, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.AdminUnitDelayedArrival) Implements ITK.GetTodaysAdminUnitDelayedArrival
            Throw New NotImplementedException()
        End Function

        Public Function GetNowSectorFingerprint(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsUnitNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.NowSectorFingerprint) Implements ITK.GetNowSectorFingerprint
            Throw New NotImplementedException()
        End Function

        Public Function GetIncludedInTodaysVacation(todayDate As Date, vacationTypeCode As String, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of SearchCriterion), orderBy As IEnumerable(Of OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As SearchResult(Of Monitor.IncludedInTodaysVacation) Implements ITK.GetIncludedInTodaysVacation
            Throw New NotImplementedException()
        End Function

        Public Function GetTodaysFinishIncludedInVacation(todayDate As Date, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.TodaysFinishIncludedInVacation) Implements ITK.GetTodaysFinishIncludedInVacation
            Throw New NotImplementedException()
        End Function

        Public Function GetTomorrowMission(nextDate As Date, missionDestinationCode As String, includeEmployeeSubordinates As Boolean, userNumber As Integer, adminUnitNumber As Integer?, containsEmployeeNumber As Integer?, searchCriteria As IEnumerable(Of Entities.Extensions.SearchCriterion), orderBy As IEnumerable(Of Entities.Extensions.OrderByOption), isReversedOrder As Boolean, startRowIndex As Integer, pageSize As Integer) As Entities.Extensions.SearchResult(Of Views.Attendance.Monitor.TomorrowMission) Implements ITK.GetTomorrowMission
            Throw New NotImplementedException()
        End Function
#End Region

    End Class

End Namespace
