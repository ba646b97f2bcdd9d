' Binds the generic persistence base to the BOVouchTypes set of the Bayan entity context. Records
' are matched by cluster code together with voucher type code, and no checks are added before
' insert, update or delete.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Namespace Bayan.Persistence.DBContext
Public Class BOVouchTypePrst : Inherits PersistenceBase(Of BOVouchType)

#Region " Base Class Interface "
    ''' <summary>
    ''' The context passed in must be a BayanEntities instance, because EntitySet casts it to that
    ''' type.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub
    Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of BOVouchType)
        Get
            Return CType(DataContext, BayanEntities).BOVouchTypes
        End Get
    End Property
    Protected Overrides Function FindMatchedEntity(ByVal Entity As BOVouchType) As BOVouchType
        ' A stored record matches when both ClusterCode and VouchTypeCode equal the given entity's
        ' values.
        Return EntitySet.DefaultIfEmpty.
            First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.VouchTypeCode = Entity.VouchTypeCode)
    End Function
    ''' <summary>
    ''' The empty validation hooks accept every entity unchanged.
    ''' </summary>
    Protected Overrides Sub ValidateInsert(ByRef Entity As BOVouchType)

    End Sub
    Protected Overrides Sub ValidateUpdate(ByRef Entity As BOVouchType)

    End Sub

    Protected Overrides Sub ValidateDelete(ByRef Entity As BOVouchType)

    End Sub
#End Region
End Class
End Namespace
