' Builds filtered queries over timekeeping records and checks for public holidays, always scoped
' to a cluster and property. The monitor query returns records that are not auto-closed and are
' either still open or were started on the current date. The employee lookup narrows the date
' query to one employee in the database, then narrows to one transaction type in memory.
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.ST
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK

#Region "Monitors"


        Private Function GetTKRecordsForMonitorMainDetails(ClusterCode As String, PropertyCodeList As List(Of String), TransTypesList As List(Of String), CurrentDate As Date) As IQueryable(Of TKRecord)

            ' Closed records stay in only when StartDate falls on CurrentDate's calendar day,
            ' compared by year, month and day so the time part is ignored. For example, a closed
            ' record started at 09:15 that day is included, while one from the previous day is
            ' not.
            Dim Detailses = (From Record In (New TKRecordPrst(DataContext)).GetAll() Where
                                         If(Record.ClusterCode = ClusterCode AndAlso
                                         PropertyCodeList.Any(Function(x) x = Record.PropertyCode) AndAlso
                                         TransTypesList.Any(Function(y) y = Record.TransTypeCode) AndAlso
                                         Record.AutoClosed = False AndAlso (Record.Closed = False Or (Record.StartDate.Year = CurrentDate.Year AndAlso Record.StartDate.Month = CurrentDate.Month AndAlso Record.StartDate.Day = CurrentDate.Day)), False))

            Return Detailses

        End Function

#End Region

#Region "Proccessings"

        Private Function GetTKRecordByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, TransType As String) As TKRecord

            ' AsEnumerable moves the transaction type filter and LastOrDefault into memory. The
            ' result is Nothing when no record matches, and the last matching record otherwise.
            Dim records = GetEmployeeTKRecordByDate(ClusterCode, PropertyCode, EmployeeNumber, TargetDate).AsEnumerable().Where(Function(record) record.TransTypeCode = TransType)

            Return records.LastOrDefault

        End Function

        Private Function GetEmployeeTKRecordByDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) _
            As IQueryable(Of TKRecord)

            Return From record In GetTKRecordsByDate(ClusterCode, PropertyCode, TargetDate) Where record.EmployeeNumber = EmployeeNumber

        End Function

        Private Function IsPublicHoliday(ClusterCode As String, PropertyCode As String, TargetDate As Date) As Boolean

            ' A holiday counts when TargetDate lies between StartDate and EndDate, with both ends
            ' included.
            Dim publishHolidays = GetST().GetPublicHolidays(ClusterCode, PropertyCode).Where(Function(Holiday) Holiday.StartDate <= TargetDate AndAlso Holiday.EndDate >= TargetDate)

            If (publishHolidays.Count = 0) Then Return False

            Return True

        End Function


#End Region

    End Class
End Namespace
