' Binds the shared persistence base to BOTCodeSetup records: the constructor stores the context,
' EntitySet reads the BOTCodeSetups set through it, and FindMatchedEntity picks a stored record by
' cluster code, property code and TCode together. All three validation overrides are empty.
Imports System
Imports System.Linq
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

    Public Class BOTCodeSetupPrst
        Inherits PersistenceBase(Of BOTCodeSetup)

        ''' <summary>
        ''' EntitySet casts and queries this stored context, so it must be set before any lookup.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of BOTCodeSetup)
            Get
                ' The context given to the constructor must be a DaltedexEntities, or this cast
                ' throws InvalidCastException.
                Return CType(DataContext, DaltedexEntities).BOTCodeSetups
            End Get
        End Property

        ''' <summary>
        ''' All three codes must be equal. A record with the same cluster and property codes but
        ''' another TCode is not a match, and Nothing is returned when no record fits.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(ByVal Entity As BOTCodeSetup) As BOTCodeSetup
            Return EntitySet.DefaultIfEmpty.
                    FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                               X.TCode = Entity.TCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As BOTCodeSetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As BOTCodeSetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As BOTCodeSetup)

        End Sub

    End Class


End Namespace
