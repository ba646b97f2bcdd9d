' Reads and writes timekeeping data for the TK business class: monthly leave deductions, employee
' vacation balances, per-type monthly leave caps, timekeeping devices and error log entries. Each
' method creates its own persistence object over the shared DataContext, so every read and write
' goes through the same context. Lookups filter with LINQ and finish with SingleOrDefault. The
' device and error-log helpers are private and serve other parts of the class.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.TK

    ''' <summary>
    ''' This part is for TK class
    ''' </summary>
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "Monthly Leaves"

        ''' <summary>
        ''' All five keys must match. SingleOrDefault returns Nothing when no row matches and throws
        ''' when more than one does, so these keys must identify at most one monthly leave record.
        ''' </summary>
        Public Function GetLeaveDeduction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, VacationTypeCode As String) As MonthlyLeaf Implements ITK.GetLeaveDeduction
            Dim pstMonthlyLeave = New MonthlyLeavePrst(DataContext)
            Dim res = (From i In pstMonthlyLeave.GetAll
                       Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.PayMonth = PayMonth AndAlso
                       i.EmployeeNumber = EmployeeNumber AndAlso i.VacationTypeCode = VacationTypeCode
                       ).SingleOrDefault
            Return res
        End Function
#End Region

#Region "Vacation Balance"

        ''' <summary>
        ''' Unlike the leave deduction lookup, there is no pay month here. One balance row per
        ''' employee and vacation type is expected, and more than one throws.
        ''' </summary>
        Public Function GetEmployeeVactionBalanceEntity(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As EmployeeVacationBalance Implements Interfaces.TK.ITK.GetEmployeeVactionBalanceEntity
            Dim pstEmployeeVactionBalance = New EmployeeVacationBalancePrst(DataContext)
            Dim res = (From i In pstEmployeeVactionBalance.GetAll
                       Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso
                       i.EmployeeNumber = EmployeeNumber AndAlso i.VacationTypeCode = VacationTypeCode
                       ).SingleOrDefault
            Return res
        End Function

        ''' <summary>
        ''' When no vacation type matches, SingleOrDefault yields 0. A caller therefore cannot tell
        ''' a missing type from a cap of zero hours.
        ''' </summary>
        Public Function GetEmployeeMaxMonthlyLeaveHours(ClusterCode As String, PropertyCode As String, VactionTypeCode As String) As Decimal Implements ITK.GetEmployeeMaxMonthlyLeaveHours
            Dim pstVactionType = New VacationTypePrst(DataContext)
            Return (From i In pstVactionType.GetAll
                   Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.VacationTypeCode = VactionTypeCode
                   ).Select(Function(i) i.MaxMonthlyLeaveHours).SingleOrDefault
        End Function

#End Region

#Region "Leave Deduction"

        Public Sub InsertLeaveDeduction(LeaveDeductionEntity As MonthlyLeaf) Implements ITK.InsertLeaveDeduction
            Dim prst = New MonthlyLeavePrst(DataContext)
            ' Passes True to Insert, while the error-log helper passes on the caller's flag
            ' instead.
            prst.Insert(LeaveDeductionEntity, True)
        End Sub

        Public Sub UpdateLeaveDeduction(LeaveDeductionEntity As MonthlyLeaf) Implements ITK.UpdateLeaveDeduction
            Dim prst = New MonthlyLeavePrst(DataContext)
            prst.Update(LeaveDeductionEntity, True)
        End Sub

#End Region

#Region "TK Devices"

        ''' <summary>
        ''' Builds on GetTKDevices, so the cluster and device-number filters form one deferred query
        ''' that runs only at SingleOrDefault. Device numbers need be unique only within a cluster.
        ''' </summary>
        Private Function GetTKDevice(ClusterCode As String, DeviceNumber As Integer) As TKDevice
            Dim Res As IQueryable(Of TKDevice) = GetTKDevices(ClusterCode)
            Res = From device In Res
                    Where device.DeviceNumber = DeviceNumber
            Return Res.SingleOrDefault
        End Function

        ''' <summary>
        ''' Returns the query unexecuted so callers can add further filters before it runs.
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
            ' CShort turns "12" into 12. A non-numeric code, or one outside -32768 to 32767,
            ' throws here before anything is inserted.
            TKErrorLog.TKErrorCode = CShort(ErrorCode)
            TKErrorLog.Notes = Notes

            Prst = New TKErrorLogPrst(DataContext)
            ' The Commit flag is passed through, so callers choose what to pass to Insert.
            Prst.Insert(TKErrorLog, Commit)
        End Sub

#End Region

    End Class

End Namespace
