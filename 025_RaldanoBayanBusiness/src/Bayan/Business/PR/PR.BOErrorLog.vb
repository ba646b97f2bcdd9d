' Bayan PR helpers for the BO voucher error log, which the other Bayan PR files call; they follow the
' Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.SqlClient
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports System.Data.Entity.Infrastructure
Imports System.Data.SqlClient.SqlException
Imports System.Data.Entity

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' Returns a deferred query over the BO error log rows for one cluster, property, voucher type
    ''' and pay month. Nothing is read until the caller enumerates it, and it runs on this PR's
    ''' DataContext.
    ''' </summary>
    Private Function GetBOErrorLog(ClusterCode As String, PropertyCode As String, VoucherTypeCode As String, PayMonth As String) As IQueryable(Of BOErrorLog)
        Dim BOErrorLogPrst As New Persistence.DBContext.BOErrorLogPrst(DataContext)
        Dim BOErrorLogs = BOErrorLogPrst.GetAll().Where(Function(ErrorLog) ErrorLog.ClusterCode = ClusterCode AndAlso ErrorLog.PropertyCode = PropertyCode AndAlso ErrorLog.VouchType = VoucherTypeCode AndAlso ErrorLog.PayMonth = PayMonth)

        Return BOErrorLogs
    End Function
    ''' <summary>
    ''' Records one error line against the voucher being built. The caller's ErrorRecordNumber is
    ''' advanced through ByRef, so a run starting at 0 numbers its errors 1, 2, 3 in call order.
    ''' </summary>
    Private Sub InsertBOErrorLog(ClusterCode As String, PropertyCOde As String, EmployeeNumber As String, VoucherTypeCode As String, PayMonth As String, ByRef ErrorRecordNumber As Integer, AMount As Decimal, Description As String, ByRef BOVoucher As BOVoucher)

        ' The Bayan callers give the whole description, "not mapped" included.
        Description = GetVoucherRecordDescription(Description)


        ErrorRecordNumber = ErrorRecordNumber + 1
        Dim BOErrorLog As New BOErrorLog() With {.ClusterCode = ClusterCode,
                                                                                     .PropertyCode = PropertyCOde,
                                                                                     .EmployeeNumber = EmployeeNumber,
                                                                                     .VouchType = VoucherTypeCode,
                                                                                     .ErrorAmount = AMount,
                                                                                     .PayMonth = PayMonth,
                                                                                     .RecordNumber = ErrorRecordNumber,
                                                                                     .ErrorDescription = Description}
        ' The log is attached through the voucher type's BOErrorLogs collection rather than
        ' through BOErrorLogPrst. Entity Framework then tracks it with that voucher type, and it
        ' reaches the database only when the context is saved.
        BOVoucher.BOVouchType.BOErrorLogs.Add(BOErrorLog)

    End Sub

    End Class

End Namespace
