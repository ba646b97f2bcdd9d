' Reads timekeeping records for one cluster and property within a date range, using TKRecordPrst
' over the shared DataContext. The leave method narrows closed leave records to the unit IDs
' returned by SetRulesUnitIDsList and to the optional occupation and employee-type filters, then
' totals their hours. The attendance method returns an unexecuted query of all records in the
' range, ordered by employee number. Both methods treat EndDate as inclusive.
Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports System.Linq.Dynamic
Imports System.Linq.Expressions
Imports System.Data.Entity.Core.Objects
Imports Raldano.Core.Common
Imports Raldano.Core.Common.Entities
Imports Raldano.Core.Framework.Hash
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes


Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

#Region "INSERT"

#End Region

#Region "DELETE"

#End Region

#Region "UPDATE"

#End Region

#Region "GET"

    Public Function GetSummationofClosedTKRecordsForLeaveVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal UserID As Integer) As List(Of LeaveDeductionViews) Implements ITK.GetSummationofClosedTKRecordsForLeaveVacation
        Dim lstRes As List(Of TKRecord)
        Dim lstResbyHours As List(Of LeaveDeductionViews)
        Dim prst As New TKRecordPrst(DataContext)
        ' Moving EndDate to the next midnight keeps the whole last day: with EndDate 31 Jan, a
        ' record starting 31 Jan 17:00 passes the StartDate < 1 Feb test.
        EndDate = EndDate.AddDays(1)
        Dim lstManagerUnitIDs = SetRulesUnitIDsList(UnitID, ClusterCode, PropertyCode, UserID)
        ' An empty OccupationCode or EmployeeTypeCode skips that filter. Records with no
        ' HoursCount are dropped here, so HoursCount.Value below cannot fail.
        lstRes = prst.GetAll _
                     .Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso lstManagerUnitIDs.Contains(i.Employee.UnitID) _
                            AndAlso i.TKTransType.TransTypeCode = "L" AndAlso i.HoursCount IsNot Nothing AndAlso Not String.IsNullOrEmpty(i.VacationTypeCode) _
                            AndAlso i.StartDate >= StartDate AndAlso i.StartDate < EndDate AndAlso i.Closed = True _
                            AndAlso If(Not String.IsNullOrEmpty(OccupationCode), i.Employee.OccupationCode = OccupationCode, True) _
                            AndAlso If(Not String.IsNullOrEmpty(EmployeeTypeCode), i.Employee.EmployeeTypeCode = EmployeeTypeCode, True)).ToList()

        ' HoursCount stores a duration as a time of day, so 07:30 adds 7.5 hours. Every record
        ' already matches the given cluster and property, so this yields at most one group.
        lstResbyHours = lstRes.GroupBy(Function(i) New With {Key i.ClusterCode, Key i.PropertyCode}) _
                      .Select(Function(i) New LeaveDeductionViews() With {.ClusterCode = i.Key.ClusterCode, .PropertyCode = i.Key.PropertyCode, .HoursCount = i.Sum(Function(r) r.HoursCount.Value.TimeOfDay.TotalHours)}) _
                      .ToList()

        ' When nothing matched or the total is zero, the caller gets an empty list rather than a
        ' zero row.
        lstResbyHours = lstResbyHours.Where(Function(x) x.HoursCount <> 0).ToList()

        Return lstResbyHours

    End Function

    Public Function GetTKAttendanceRecordsByStartAndEndDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of TKRecord) Implements ITK.GetTKAttendanceRecordsByStartAndEndDate

        Dim prst As New TKRecordPrst(DataContext)
        EndDate = EndDate.AddDays(1)
        ' The query runs only when the caller enumerates it.
        Dim res = prst.GetAll.Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.StartDate >= StartDate AndAlso i.StartDate < EndDate).OrderBy(Function(i) i.EmployeeNumber).Select(Function(i) i)
        Return res
    End Function


#End Region


End Class
End Namespace
