' Serves the discrepancy rules, deductions and vacation types that belong to one cluster and
' property. Each method builds its persistence object on the shared DataContext and returns a
' query that has not run yet. Only GetDiscrepancyRules first reads the property's attendance
' setup, which decides which rules it returns.
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.TK

Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements ITK

      Function GetDiscrepancyRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of DiscrepancyRule) Implements Interfaces.TK.ITK.GetDiscrepancyRules
            Dim DiscrepancyRulePrst As New DiscrepancyRulePrst(DataContext)
            Dim PropertyPrst As New PropertyPrst(DataContext)
            ' SingleOrDefault runs this lookup at once. It gives Nothing when no property has the
            ' code and throws if several properties share it.
            Dim ShiftModeCode As String = (From i In PropertyPrst.GetAll Where i.PropertyCode = PropertyCode Select ModeCode = i.AttendanceSetup.ShiftModeCode).SingleOrDefault

            ' Only shift mode 3 returns the full list, dropping discrepancy types flagged Added
            ' and sorting by type name. Every other mode returns just the rules of discrepancy
            ' type 4, unsorted.
            If ShiftModeCode = 3 Then
                Return (From i In DiscrepancyRulePrst.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.DiscrepancyType.Added = False Select i).OrderBy(Function(i) i.DiscrepancyType.DiscrepancyTypeName)
            Else
                Return (From i In DiscrepancyRulePrst.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.DiscrepancyTypeID = 4 Select i)
            End If

        End Function

      Function GetDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Deduction) Implements Interfaces.TK.ITK.GetDeductions
            Dim DeductionPrst As New DeductionPrst(DataContext)
            ' Both cluster and property must match. Results come back sorted by DeductionName,
            ' while vacation types are sorted by VacationTypeName.
            Return (From i In DeductionPrst.GetAll
                    Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode
                    Select i).OrderBy(Function(i) i.DeductionName)
        End Function

        Function GetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType) Implements Interfaces.TK.ITK.GetVacationTypes
            Dim VacationTypePrst As New VacationTypePrst(DataContext)
            Return (From i In VacationTypePrst.GetAll
                    Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode
                    Select i).OrderBy(Function(i) i.VacationTypeName)
        End Function

    End Class
End Namespace
