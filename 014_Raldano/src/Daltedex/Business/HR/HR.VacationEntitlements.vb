' Reads employee vacation data for the HR business manager by filtering balance and entitlement
' records on cluster and property codes, then narrowing by employee number or vacation type. Each
' method builds a new persistence object over the shared DataContext and composes a LINQ query on
' its GetAll() result. The list methods hand back the composed query without running it here, so
' callers can add filters before rows are read. Only the single-entitlement lookup materializes a
' result.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Core.Framework.Persistence.Repository
Imports System.Data.Entity

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits Base.BusinessManagerBase
    Implements IHR

#Region "Vacation"

#Region "Employees Vacation Balance"
#Region "Employees Vacation Entitlement"
    Public Function GetEmployeeVacationCurrentBalances(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Object) Implements IHR.GetEmployeeVacationCurrentBalances
        Dim EmployeeVacationBalancePrst As New EmployeeVacationBalancePrst(DataContext)
        ' Each balance row is projected into an anonymous object that carries the vacation type's
        ' primary and alternate names through its VacationType navigation, so callers see those
        ' names without reading VacationType themselves.
        Dim EmployeeVacationEntitlements = From V In EmployeeVacationBalancePrst.GetAll()
                                           Where V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.EmployeeNumber = EmployeeNumber
                                           Select New With {V.ClusterCode, V.PropertyCode, V.EmployeeNumber, V.VacationTypeCode, V.VacationType.VacationTypeName, V.VacationType.VacationTypeNameAlternate, V.CurrentBalance}
        Return EmployeeVacationEntitlements
    End Function

#End Region
#Region "Employees Vacation Entitlement"
    ''' <summary>
    ''' Returns every employee's entitlements for one property, across all vacation types.
    ''' </summary>
    Public Function GetEmployeeVacationEntitlementsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeVacationEntitlement) Implements IHR.GetEmployeeVacationEntitlementsByPropertyCode
        Dim EmployeeVacationEntitlementPrst As New EmployeeVacationEntitlementPrst(DataContext)
        Dim EmployeeVacationEntitlements = From E In EmployeeVacationEntitlementPrst.GetAll()
                                           Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode
                                           Select E
        Return EmployeeVacationEntitlements
    End Function
    ''' <summary>
    ''' Returns every employee's entitlement for one vacation type within one property.
    ''' </summary>
    Public Function GetEmployeesVacationEntitlement(ClusterCode As String, PropertyCode As String, VacationTypeCode As String) As IQueryable(Of EmployeeVacationEntitlement) Implements IHR.GetEmployeesVacationEntitlement
        Dim EmployeeVacationEntitlementPrst As New EmployeeVacationEntitlementPrst(DataContext)
        Dim EmployeeVacationEntitlements = From E In EmployeeVacationEntitlementPrst.GetAll()
                                           Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.VacationTypeCode = VacationTypeCode
                                           Select E
        Return EmployeeVacationEntitlements
    End Function
    ''' <summary>
    ''' All four key parts must match, so at most one entitlement is expected per employee and
    ''' vacation type.
    ''' </summary>
    Public Function GetEmployeeVacationEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As EmployeeVacationEntitlement Implements IHR.GetEmployeeVacationEntitlement
        Dim EmployeeVacationEntitlementPrst As New EmployeeVacationEntitlementPrst(DataContext)
        Dim EmployeeVacationEntitlements = From E In EmployeeVacationEntitlementPrst.GetAll()
                                           Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber AndAlso E.VacationTypeCode = VacationTypeCode
                                           Select E
        ' SingleOrDefault gives Nothing when no entitlement matches and throws
        ' InvalidOperationException when two or more match.
        Return EmployeeVacationEntitlements.SingleOrDefault()
    End Function

#End Region

#End Region

#End Region

End Class
End Namespace
