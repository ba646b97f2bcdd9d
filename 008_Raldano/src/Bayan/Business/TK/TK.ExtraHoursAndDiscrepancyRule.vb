' Looks up time-keeping rules for a cluster and property, as part of the partial TK business
' class. Each method wraps the shared DataContext in a persistence object and filters its GetAll
' query by cluster code, property code and, where given, discrepancy type. The caller must use the
' same DataContext to enumerate the returned queries.
Imports Raldano.Bayan.Enums
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.ST
Imports Raldano.Core.Framework.Common
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports System.Linq.Expressions
Imports System.Linq.Dynamic
Imports Raldano.Bayan.Exceptions.TK
Imports Raldano.Bayan.Exceptions.OM
Imports Raldano.Bayan.Exceptions.ST
Imports Raldano.Bayan.Services.Implementation.Utilities

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements Interfaces.TK.ITK


        ''' <summary>
        ''' Which rules are returned depends on the property's attendance shift mode. Both branches
        ''' return a deferred IQueryable, so filtering runs only when the caller enumerates it.
        ''' </summary>
        Function GetExtraHoursRules(ClusterCode As String, PropertyCode As String) As IQueryable(Of ExtraHoursRule) Implements ITK.GetExtraHoursRules
            Dim dbContext As New ExtraHoursRulePrst(DataContext)
            ' SingleOrDefault yields Nothing when no property has this code. It throws if more
            ' than one property shares the code.
            Dim ShiftModeCode As String = (From i In New PropertyPrst(DataContext).GetAll() Where i.PropertyCode = PropertyCode).[Select](Function(i) i.AttendanceSetup.ShiftModeCode).SingleOrDefault()
            ' Two-shift properties get only Departure and Arrival rules, sorted by discrepancy
            ' type name.
            If ShiftModeCode = ShiftModeEnum.TwoShifts Then
                Return (From i In dbContext.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso (i.DiscrepancyTypeID = CInt(DiscrepancyTypeEnum.Departure) OrElse i.DiscrepancyTypeID = CInt(DiscrepancyTypeEnum.Arrival))).[Select](Function(i) i).OrderBy(Function(i) i.DiscrepancyType.DiscrepancyTypeName)
            Else
                ' In every other mode, all types except ExtraHoursArrival are returned, with no
                ' ordering applied.
                Return (From i In dbContext.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.DiscrepancyTypeID <> CInt(DiscrepancyTypeEnum.ExtraHoursArrival)).[Select](Function(i) i)
            End If
        End Function


        ''' <summary>
        ''' Returns Nothing when no rule matches the cluster, property and type, and throws when
        ''' more than one does.
        ''' </summary>
        Function GetDiscrepancyRule(ClusterCode As String, PropertyCode As String, DiscrepancyTypeID As Integer) As DiscrepancyRule Implements ITK.GetDiscrepancyRule
            Dim pdbContext As New DiscrepancyRulePrst(DataContext)
            Return (From i In pdbContext.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.DiscrepancyTypeID = DiscrepancyTypeID).SingleOrDefault()
        End Function

        ''' <summary>
        '''  this function responsible to get Factor Extra Hours Rule object 
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        ''' <param name="DiscrepancyTypeID">Discrepancy Type ID</param>
        ''' <returns>Return value: Object of Factor Extra Hours Rule </returns>
        Function GetExtraHoursRule(ClusterCode As String, PropertyCode As String, DiscrepancyTypeID As Integer) As ExtraHoursRule Implements ITK.GetExtraHoursRule
            Dim dbContext As New ExtraHoursRulePrst(DataContext)
            ' SingleOrDefault returns Nothing when no rule exists for this combination, and throws
            ' if duplicates exist.
            Return (From i In dbContext.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.DiscrepancyTypeID = DiscrepancyTypeID).SingleOrDefault()
        End Function

    End Class
End Namespace
