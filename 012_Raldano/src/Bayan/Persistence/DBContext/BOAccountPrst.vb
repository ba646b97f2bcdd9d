' Supplies the generic persistence base with BOAccount data: the constructor stores the shared
' context, EntitySet reads the BOAccounts set from it, and FindMatchedEntity looks up the stored
' account whose cluster code, property code and account number all equal those of the given
' entity.
Namespace Bayan.Persistence.DBContext
Public Class BOAccountPrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Entities.BOAccount)

    Sub New(pmCxt As Data.Entity.DbContext)
        MyBase.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As IQueryable(Of Entities.BOAccount)
        Get
            ' The context passed to the constructor must be a BayanEntities instance, or this cast
            ' fails each time the set is read.
            Return CType(Me.DataContext, Bayan.EntityFramework.BayanEntities).BOAccounts
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As Entities.BOAccount) As Entities.BOAccount
        Dim lMatched = From X As Entities.BOAccount In Me.EntitySet.DefaultIfEmpty
                       Where X.ClusterCode = Entity.ClusterCode AndAlso _
                             X.PropertyCode = Entity.PropertyCode AndAlso _
                             X.AccountNumber = Entity.AccountNumber
                       Select X
        ' First raises an exception instead of returning Nothing when the filtered sequence is
        ' empty.
        Return lMatched.First()
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.BOAccount)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.BOAccount)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.BOAccount)
    End Sub

End Class
End Namespace
