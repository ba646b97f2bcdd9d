' Supplies the generic persistence base with BloodType data: the constructor keeps the shared
' context, EntitySet reads the BloodTypes set, and FindMatchedEntity returns the stored blood type
' sharing the entity's cluster code and blood type code.
Namespace Bayan.Persistence.DBContext
Public Class BloodTypePrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Entities.BloodType)

    Sub New(pmCxt As Data.Entity.DbContext)
        MyBase.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As IQueryable(Of Entities.BloodType)
        Get
            ' Any context other than BayanEntities makes this cast fail on access.
            Return CType(Me.DataContext, Bayan.EntityFramework.BayanEntities).BloodTypes
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As Entities.BloodType) As Entities.BloodType
        Dim lMatched = From X As Entities.BloodType In Me.EntitySet.DefaultIfEmpty
                       Where X.ClusterCode = Entity.ClusterCode AndAlso _
                             X.BloodTypeCode = Entity.BloodTypeCode
                       Select X
        ' No matching row makes First throw.
        Return lMatched.First()
    End Function

    ''' <summary>
    ''' These overrides perform no validation.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.BloodType)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.BloodType)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.BloodType)
    End Sub

End Class
End Namespace
