' Supplies the generic persistence base with BayanSystem data through the shared context:
' EntitySet reads the BayanSystems set, and FindMatchedEntity finds the stored record by cluster
' code and system code only.
Namespace Bayan.Persistence.DBContext
Public Class BayanSystemPrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Entities.BayanSystem)

    Sub New(pmCxt As Data.Entity.DbContext)
        MyBase.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As IQueryable(Of Entities.BayanSystem)
        Get
            ' The cast requires the constructor's context to be a BayanEntities instance.
            Return CType(Me.DataContext, Bayan.EntityFramework.BayanEntities).BayanSystems
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As Entities.BayanSystem) As Entities.BayanSystem
        ' With no property code in the key, a system code is looked up once per cluster.
        Dim lMatched = From X As Entities.BayanSystem In Me.EntitySet.DefaultIfEmpty
                       Where X.ClusterCode = Entity.ClusterCode AndAlso _
                             X.SystemCode = Entity.SystemCode
                       Select X
        ' An unmatched key makes First throw rather than yield Nothing.
        Return lMatched.First()
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.BayanSystem)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.BayanSystem)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.BayanSystem)
    End Sub

End Class
End Namespace
