' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core.Framework
Imports Raldano.Bayan.Base

Namespace Bayan.Business.TK

    Partial Public Class TK

    ''' <summary>
    ''' Get Tk records of a cluster/property that are active on the target date.
    ''' </summary>
    Private Function GetTKRecordsByDate(ClusterCode As String, PropertyCode As String, TargetDate As Date) As IQueryable(Of TKRecord)
        ' A record without an end date matches as long as it has started and is still open.
        Return GetTKRecords(ClusterCode, PropertyCode).Where(Function(record) (((record.StartDate <= TargetDate) And (record.EndDate IsNot Nothing) AndAlso (record.EndDate.Value >= TargetDate))) OrElse (((record.StartDate <= TargetDate) AndAlso record.Closed = False)))
    End Function

    Private Function GetTKRecords(ClusterCode As String, PropertyCode As String) As IQueryable(Of TKRecord)
        Return (New TKRecordPrst(DataContext)).GetAll() _
            .Where(Function(record) record.ClusterCode = ClusterCode _
                                AndAlso (record.PropertyCode = PropertyCode))

    End Function

    End Class

End Namespace
