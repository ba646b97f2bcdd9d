' Supplies the generic persistence base with Bank data: the constructor keeps the shared context,
' EntitySet takes the Banks set from it, and FindMatchedEntity finds the stored bank keyed by
' cluster code, property code and bank code together.
Namespace Bayan.Persistence.DBContext
Public Class BankPrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Entities.Bank)

    Sub New(pmCxt As Data.Entity.DbContext)
        MyBase.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As IQueryable(Of Entities.Bank)
        Get
            Return CType(Me.DataContext, Bayan.EntityFramework.BayanEntities).Banks
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As Entities.Bank) As Entities.Bank
        ' All three key fields must match, so two banks with the same bank code in different
        ' properties stay distinct.
        Dim lMatched = From X As Entities.Bank In Me.EntitySet.DefaultIfEmpty
                       Where X.ClusterCode = Entity.ClusterCode AndAlso _
                             X.PropertyCode = Entity.PropertyCode AndAlso _
                             X.BankCode = Entity.BankCode
                       Select X
        Return lMatched.First()
    End Function

    ''' <summary>
    ''' Deletes, inserts and updates get no extra checks here.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.Bank)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.Bank)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.Bank)
    End Sub

End Class
End Namespace
