' Links the generic PersistenceBase to the TicketClasses set of a DaltedexEntities context. The
' constructor hands over the context, EntitySet exposes that set as a query, and FindMatchedEntity
' finds the stored row that matches a given entity on its cluster, property and class codes.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext

    Public Class TicketClassPrst
        Inherits PersistenceBase(Of Raldano.Daltedex.Entities.TicketClass)

        ''' <summary>
        ''' The context must be a DaltedexEntities instance, because EntitySet casts it and CType
        ''' throws InvalidCastException for any other DbContext type.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of TicketClass)
            Get
                ' The context is cast again on every read, so queries built on this property run
                ' through the context given to the constructor.
                Return CType(DataContext, EntityFramework.DaltedexEntities).TicketClasses
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal [Entity] As TicketClass) As TicketClass
            ' ClusterCode, PropertyCode and ClassCode must all be equal, and every other field of
            ' Entity is ignored in the match.
            Return EntitySet.DefaultIfEmpty.First( _
                        Function(X As TicketClass) X.ClusterCode = [Entity].ClusterCode _
                                                         AndAlso X.PropertyCode = [Entity].PropertyCode _
                                                         AndAlso X.ClassCode = [Entity].ClassCode)

        End Function

        Protected Overrides Sub ValidateDelete(ByRef [Entity] As TicketClass)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef [Entity] As TicketClass)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef [Entity] As TicketClass)

        End Sub
    End Class

End Namespace
