' Stores and looks up DependantTypesArray rows through PersistenceBase. It supplies the
' DaltedexEntities set to query and the rule for finding a stored row that matches a given entity.
' The constructor must assign DataContext before EntitySet is read. The validation hooks run no
' checks.
Imports Raldano.Daltedex.Entities
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence



Namespace Daltedex.Persistence.DBContext
Public Class DependantTypeArrayPrst
    Inherits DbCxt.PersistenceBase(Of DependantTypesArray)


    ''' <summary>
    ''' pmCxt must be a DaltedexEntities, because EntitySet casts DataContext to that type and the
    ''' cast throws otherwise.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.new()
        Me.DataContext = pmCxt
    End Sub

    ''' <summary>
    ''' The set is fetched from the context on each read, so it always follows the current
    ''' DataContext.
    ''' </summary>
    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of DependantTypesArray)
        Get
            Return CType(Me.DataContext, DaltedexEntities).DependantTypesArrays
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As DependantTypesArray) As DependantTypesArray
        ' A row matches only if ClusterCode, DependantTypeCode and SessionID all equal the
        ' entity's, so the same codes under another session count as a different row. When nothing
        ' matches, First throws instead of returning Nothing.
        Return Me.EntitySet.DefaultIfEmpty().First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.DependantTypeCode = Entity.DependantTypeCode AndAlso X.SessionID = Entity.SessionID)
    End Function

    ''' <summary>
    ''' No checks: every delete, insert and update is accepted as given.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As DependantTypesArray)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As DependantTypesArray)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As DependantTypesArray)

    End Sub
End Class
End Namespace
