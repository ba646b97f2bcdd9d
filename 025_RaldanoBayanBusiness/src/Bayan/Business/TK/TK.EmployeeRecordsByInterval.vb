' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.TK

    Partial Public Class TK

    ''' <summary>
    ''' Returns records whose StartDate is on or after FromDate and strictly before ToDate. For a
    ''' whole month, pass the first of the next month as ToDate. The query runs only when
    ''' enumerated.
    ''' </summary>
    Private Function GetEmployeeTKRecordsbyInterval(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, FromDate As DateTime, ToDate As DateTime) As IQueryable(Of TKRecord)


        Dim persistence = New TKRecordPrst(DataContext)
        Return persistence.GetAll().
            Where(
            Function(Record) Record.ClusterCode = ClusterCode AndAlso
                        Record.PropertyCode = PropertyCode AndAlso
                        Record.EmployeeNumber = EmployeeNumber AndAlso
                        Record.StartDate >= FromDate AndAlso
                        Record.StartDate < ToDate
            )

    End Function

    End Class

End Namespace
