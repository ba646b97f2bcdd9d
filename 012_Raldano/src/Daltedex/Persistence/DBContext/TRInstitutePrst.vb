' Adapts PersistenceBase to TRInstitute records held in a DaltedexEntities context. The
' constructor stores the context, EntitySet reads the TRInstitutes set from it on each access, and
' FindMatchedEntity queries that set for the row that shares an entity's codes.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Daltedex.Persistence.DBContext
    Public Class TRInstitutePrst
        Inherits PersistenceBase(Of TRInstitute)

        ''' <summary>
        ''' The context must be a DaltedexEntities, because EntitySet casts it and throws
        ''' InvalidCastException for any other context type.
        ''' </summary>
        Public Sub New(pmCxt As System.Data.Entity.DbContext)
            MyBase.New()
            ' This is set after the base constructor returns, and EntitySet and FindMatchedEntity
            ' both read it.
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of TRInstitute)
            Get
                Return CType(DataContext, DaltedexEntities).TRInstitutes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As TRInstitute) As TRInstitute
            ' A row matches only when ClusterCode, PropertyCode and InstituteCode are all equal,
            ' so sharing two of the three codes is not enough. When nothing matches, First raises
            ' an exception rather than returning Nothing.
            Return (From X In EntitySet.DefaultIfEmpty _
                        Where X.ClusterCode = Entity.ClusterCode _
                        AndAlso X.PropertyCode = Entity.PropertyCode _
                        AndAlso X.InstituteCode = Entity.InstituteCode).First
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As TRInstitute)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As TRInstitute)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As TRInstitute)

        End Sub

    End Class
End Namespace
