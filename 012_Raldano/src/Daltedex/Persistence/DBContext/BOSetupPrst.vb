' Binds the shared persistence base to BOSetup records: the constructor stores the context,
' EntitySet reads the BOSetups set through it, and FindMatchedEntity picks a stored record by its
' cluster and property codes. All three validation overrides are empty.
Imports System
Imports System.Linq
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

    Public Class BOSetupPrst
        Inherits PersistenceBase(Of BOSetup)

        ''' <summary>
        ''' EntitySet reads this stored context each time it is used, so queries only work once it
        ''' is set here.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of BOSetup)
            Get
                ' The context given to the constructor must be a DaltedexEntities, or this cast
                ' throws InvalidCastException.
                Return CType(DataContext, DaltedexEntities).BOSetups
            End Get
        End Property

        ''' <summary>
        ''' A record matches only when both ClusterCode and PropertyCode are equal to the given
        ''' entity's. The first match is returned, or Nothing when no record has that pair.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(ByVal Entity As BOSetup) As BOSetup
            Return EntitySet.DefaultIfEmpty.
                    FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                               X.PropertyCode = Entity.PropertyCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As BOSetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As BOSetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As BOSetup)

        End Sub

    End Class


End Namespace
