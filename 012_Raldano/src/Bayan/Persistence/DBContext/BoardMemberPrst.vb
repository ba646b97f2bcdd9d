' Gives PersistenceBase what it needs to store BoardMember records in an Entity Framework context:
' the constructor keeps the context, EntitySet reads its BoardMembers, and FindMatchedEntity
' locates a stored row by key.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
Public Class BoardMemberPrst
    Inherits PersistenceBase(of BoardMember)
    Public Sub New (pmCxt As System.Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub
    Protected Overrides ReadOnly Property EntitySet As IQueryable(of BoardMember)
        Get
            ' The context must be a BayanEntities, since TryCast otherwise returns Nothing.
            Return TryCast(DataContext, BayanEntities).BoardMembers
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As BoardMember) As BoardMember
        ' A stored member matches only when ClusterCode, PropertyCode and EmployeeNumber all
        ' agree.
        Return EntitySet.Defaultifempty.First(Function (X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.EmployeeNumber = Entity.EmployeeNumber)
    End Function

    ''' <summary>
    ''' The delete, insert and update hooks are empty, so these operations run no extra checks.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As BoardMember)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BoardMember)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BoardMember)
    End Sub
End Class
End Namespace
