' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST
Imports System.Linq.Expressions
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.TK

    Partial Public Class TK

        Private Function GetTKRecordByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, TransType As String) As TKRecord

            ' AsEnumerable pulls all of the employee's records active on the date into memory, and
            ' the TransType filter and LastOrDefault run there. No ordering is applied, so the
            ' last record is the last one in the order the store returned.
            Dim records = GetEmployeeTKRecordByDate(ClusterCode, PropertyCode, EmployeeNumber, TargetDate).AsEnumerable().Where(Function(record) record.TransTypeCode = TransType)

            Return records.LastOrDefault

        End Function

        Private Function GetEmployeeTKRecordByDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) _
            As IQueryable(Of TKRecord)

            ' Narrows GetTKRecordsByDate's records active on TargetDate to one employee; the
            ' result is still a deferred query.
            Return From record In GetTKRecordsByDate(ClusterCode, PropertyCode, TargetDate) Where record.EmployeeNumber = EmployeeNumber

        End Function

        Private Function IsPublicHoliday(ClusterCode As String, PropertyCode As String, TargetDate As Date) As Boolean

            ' A holiday counts when TargetDate lies between its StartDate and EndDate, both
            ' inclusive. Any one such holiday makes the result True.
            Dim publishHolidays = GetST().GetPublicHolidays(ClusterCode, PropertyCode).Where(Function(Holiday) Holiday.StartDate <= TargetDate AndAlso Holiday.EndDate >= TargetDate)

            If (publishHolidays.Count = 0) Then Return False

            Return True

        End Function

    End Class

End Namespace
