' Links the generic PersistenceBase to the TerminationReasons set of a DaltedexEntities context.
' The constructor hands over the context, EntitySet exposes that set as a query, and
' FindMatchedEntity finds the stored row that matches a given entity on its cluster, property and
' termination reason codes.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext

    Public Class TerminationReasonPrst
        Inherits PersistenceBase(Of Raldano.Daltedex.Entities.TerminationReason)

        ''' <summary>
        ''' The context must be a DaltedexEntities instance, because EntitySet casts it and CType
        ''' throws InvalidCastException for any other DbContext type.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            ' The context is only stored here. A context of the wrong type is caught by the cast
            ' in EntitySet, not at construction.
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of TerminationReason)
            Get
                Return CType(DataContext, EntityFramework.DaltedexEntities).TerminationReasons
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal [Entity] As TerminationReason) As TerminationReason
            ' All three codes must be equal. Two reasons that share a TerminationReasonCode but
            ' differ in ClusterCode or PropertyCode count as separate rows.
            Return EntitySet.DefaultIfEmpty.First( _
                        Function(X As TerminationReason) X.ClusterCode = [Entity].ClusterCode _
                                                         AndAlso X.PropertyCode = [Entity].PropertyCode _
                                                         AndAlso X.TerminationReasonCode = [Entity].TerminationReasonCode)

        End Function

        Protected Overrides Sub ValidateDelete(ByRef [Entity] As TerminationReason)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef [Entity] As TerminationReason)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef [Entity] As TerminationReason)

        End Sub
    End Class

End Namespace
