' Lets the shared persistence base work with IndemnitySetup rows in a BayanEntities context. The
' class supplies the entity set, the rule for finding a stored row that matches a given entity,
' and validation hooks.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext
    Public Class IndemnitySetupPrst
        Inherits PersistenceBase(Of Raldano.Bayan.Entities.IndemnitySetup)

        Sub New(ByVal pmCxt As Data.Entity.DbContext)
            ' The context must be a BayanEntities instance, because EntitySet casts it and fails
            ' with an InvalidCastException otherwise.
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Raldano.Bayan.Entities.IndemnitySetup)
            Get
                Return CType(DataContext, BayanEntities).IndemnitySetups
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As Raldano.Bayan.Entities.IndemnitySetup) As Raldano.Bayan.Entities.IndemnitySetup

            ' A row matches when both the cluster code and the property code are equal; First
            ' throws when no stored row matches.
            Return (From X As Entities.IndemnitySetup In EntitySet.DefaultIfEmpty()
                    Where X.ClusterCode = Entity.ClusterCode And
                          X.PropertyCode = Entity.PropertyCode).First()
        End Function
        ''' <summary>
        ''' The three validation hooks are empty, so every delete, insert and update passes
        ''' unchecked.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Bayan.Entities.IndemnitySetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Bayan.Entities.IndemnitySetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Bayan.Entities.IndemnitySetup)

        End Sub
    End Class
End Namespace
