' Builds a query of daily timekeeping sheet rows for one cluster and property within an inclusive
' date range, ordered by employee number. A non-empty list of employee numbers takes precedence
' over every other filter. Otherwise rows are narrowed to the employee types and units allowed for
' the user, with optional occupation and state filters.
Imports System.Data.Entity
Imports Raldano.Daltedex.BreaksDuration
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.FingerPrintDatum
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence.DbCxt


Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK
        Public Function GetTKDailySheet(ClusterCode As String, PropertyCode As String, UserID As Integer,
                                        TkFromDate As Date, TkToDate As Date, UnitID As Integer, OccupationCode As List(Of String),
                                        EmployeeTypeCodeList As List(Of String), EmployeeStateCode As List(Of String),
                                        EmployeesList As List(Of String)) As IQueryable(Of TKDailySheet) Implements ITK.GetTKDailySheet

            Dim _TKDailySheetPrst As New TKDailySheetPrst(DataContext)
            ' With explicit employees, only cluster, property, dates and employee number filter
            ' the rows, so exclusion, unit, type, occupation and state rules don't apply.
            If EmployeesList.Count <> 0 Then
                Return (From i In _TKDailySheetPrst.GetAll()
                        Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso
                              i.TKDate >= TkFromDate AndAlso i.TKDate <= TkToDate AndAlso
                              EmployeesList.Contains(i.EmployeeNumber)
                        Order By i.EmployeeNumber
                        Select i)
            End If

            ' These are the employee types available to the user, used only when the caller passes
            ' none, so an empty type list means "all types for this user".
            Dim EmployeeTypesList = From i In GetUserEmployeeType(ClusterCode, PropertyCode, UserID) Select i.EmployeeTypeCode

            If EmployeeTypeCodeList.Count = 0 Then
                EmployeeTypeCodeList = EmployeeTypesList.ToList
            End If

            ' UnitID 0 takes every admin unit for the user; any other value takes the list from
            ' SetRulesUnitIDsList.
            UnitIDsList.Clear()
            If UnitID = 0 Then
                Dim ST_Rule As New Raldano.Daltedex.Business.ST.ST(DataContext)
                UnitIDsList = (From i In ST_Rule.GetAdminUnitsByUserID(ClusterCode, PropertyCode, UserID) Select AdminUnitID = i.UnitID).ToList
            Else
                UnitIDsList = SetRulesUnitIDsList(UnitID, ClusterCode, PropertyCode, UserID)
            End If


            ' Empty occupation or state lists switch off that filter, but an empty type list here
            ' matches no rows.
            Return (From i In _TKDailySheetPrst.GetAll()
                    Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso
                          i.TKDate >= TkFromDate AndAlso Not i.Employee.ExcludeFromAttendanceSheet AndAlso
                          i.TKDate <= TkToDate AndAlso
                          Me.UnitIDsList.Contains(i.Employee.UnitID) AndAlso
                          (If(OccupationCode.Count <> 0, OccupationCode.Contains(i.Employee.OccupationCode), True)) AndAlso
                          (If(EmployeeStateCode.Count <> 0, EmployeeStateCode.Contains(i.Employee.EmployeeStateCode), True)) AndAlso
                          EmployeeTypeCodeList.Contains(i.Employee.EmployeeTypeCode)
                    Order By i.EmployeeNumber
                    Select i)
        End Function

    End Class
End Namespace
