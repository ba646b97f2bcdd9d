' Lets the shared persistence base work with InputMask rows in a BayanEntities context. The class
' supplies the entity set, the three-part key match and empty validation hooks.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext
    Public Class InputMaskPrst
        Inherits PersistenceBase(Of Raldano.Bayan.Entities.InputMask)

        Sub New(ByVal pmCxt As Data.Entity.DbContext)
            ' EntitySet later casts this context to BayanEntities, so a different context type
            ' fails there with an InvalidCastException.
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of InputMask)
            Get
                Return CType(DataContext, BayanEntities).InputMasks
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As Raldano.Bayan.Entities.InputMask) As Raldano.Bayan.Entities.InputMask

            ' A stored mask matches only when cluster, property and field codes are all equal;
            ' First throws if none matches.
            Return (From X As Entities.InputMask In EntitySet.DefaultIfEmpty
                    Where X.ClusterCode = Entity.ClusterCode And
                          X.PropertyCode = Entity.PropertyCode And
                          X.FieldCode = Entity.FieldCode).First
        End Function

        ''' <summary>
        ''' No checks run before delete, insert or update.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Bayan.Entities.InputMask)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Bayan.Entities.InputMask)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Bayan.Entities.InputMask)
        End Sub
    End Class
End Namespace
