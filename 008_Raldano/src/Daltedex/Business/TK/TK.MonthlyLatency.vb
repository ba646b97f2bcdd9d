' Reads monthly latency rows and time-keeping records, building each query on a persistence object
' that wraps the shared DataContext. The single-row lookup matches all four key fields. The list
' lookup narrows by pay month, the unit IDs from SetRulesUnitIDsList and optional employee
' filters, and returns the query unexecuted.
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

#Region "Privates"

    Private Function GetEmployeeTKRecordsbyInterval(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, FromDate As DateTime, ToDate As DateTime) As IQueryable(Of TKRecord)


        Dim persistence = New TKRecordPrst(DataContext)
        ' The date range is half-open: a record starting exactly at ToDate is excluded, so
        ' FromDate 1 March and ToDate 1 April keeps only March starts. The query is returned
        ' without being executed.
        Return persistence.GetAll().
            Where(
            Function(Record) Record.ClusterCode = ClusterCode AndAlso
                        Record.PropertyCode = PropertyCode AndAlso
                        Record.EmployeeNumber = EmployeeNumber AndAlso
                        Record.StartDate >= FromDate AndAlso
                        Record.StartDate < ToDate
            )

    End Function
#End Region

#Region "Latency"
    Public Function GetMonthlyLatency(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As Entities.MonthlyLatency Implements ITK.GetMonthlyLatency
        Dim persistence = New MonthlyLatencyPrst(DataContext)


        ' SingleOrDefault gives Nothing when no row matches and throws if more than one row shares
        ' this key.
        Return persistence.GetAll().SingleOrDefault(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.EmployeeNumber = EmployeeNumber AndAlso i.PayMonth = PayMonth)

    End Function

    Public Function GetMonthlyLatencies(ClusterCode As String, PropertyCode As String, _
                                        PayMonth As String, UnitID As Integer, OccupationCode As String, EmployeeTypeCode As String, ShifMode As String, UserID As Integer) As IQueryable(Of MonthlyLatency) Implements ITK.GetMonthlyLatencies

        Dim UnitIDs As List(Of Integer) = SetRulesUnitIDsList(UnitID, ClusterCode, PropertyCode, UserID)

        Dim persistence = New MonthlyLatencyPrst(DataContext)

        ' A Nothing or empty OccupationCode or EmployeeTypeCode turns that condition into True, so
        ' it filters nothing, while the unit ID restriction always applies.
        Return persistence.GetAll.
            Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso
                  i.PayMonth = PayMonth AndAlso
                  UnitIDs.Contains(i.Employee.UnitID) AndAlso
                  (If(Not String.IsNullOrEmpty(OccupationCode), i.Employee.OccupationCode = OccupationCode, True)) AndAlso
                  (If(Not String.IsNullOrEmpty(EmployeeTypeCode), i.Employee.EmployeeTypeCode = EmployeeTypeCode, True)))


    End Function

#End Region

End Class
End Namespace
