' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    Partial Public Class TK

        ''' <summary>
        ''' Builds a deferred query over the TKDevice rows of the cluster. It runs against the store
        ''' only when the caller enumerates it, so any filters the caller adds become part of the
        ''' same query.
        ''' </summary>
        Private Function GetTKDevices(ClusterCode As String) As IQueryable(Of TKDevice)
            Dim pstTKDevice = New TKDevicesPrst(DataContext)
            Dim Res As IQueryable(Of TKDevice) = pstTKDevice.GetAll
            Res = From device In Res
                    Where device.ClusterCode = ClusterCode
            Return Res
        End Function
        Private Sub InsertTKErrorLog(ClusterCode As String, PropertyCode As String, LogDate As Date, TKNumber As String, EmployeeNumber As String, DeviceNumber As Integer?, ErrorCode As String, Notes As String, Commit As Boolean)
            Dim TKErrorLog As TKErrorLog = New TKErrorLog
            Dim Prst As TKErrorLogPrst
            TKErrorLog.ClusterCode = ClusterCode
            TKErrorLog.PropertyCode = PropertyCode
            TKErrorLog.TKNumber = TKNumber
            TKErrorLog.LogDate = LogDate
            TKErrorLog.EmployeeNumber = EmployeeNumber
            TKErrorLog.DeviceNumber = DeviceNumber
            ' CShort throws for a code that is not numeric or is outside Short's range, such as
            ' "40000", and then nothing is inserted.
            TKErrorLog.TKErrorCode = CShort(ErrorCode)
            TKErrorLog.Notes = Notes

            Prst = New TKErrorLogPrst(DataContext)
            ' Commit is handed to Insert unchanged.
            Prst.Insert(TKErrorLog, Commit)
        End Sub

    End Class

End Namespace
