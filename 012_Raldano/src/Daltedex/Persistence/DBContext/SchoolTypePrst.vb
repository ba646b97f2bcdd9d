' Gives the shared persistence base its access to school types held in a DaltedexEntities context.
' EntitySet supplies the query source, and FindMatchedEntity searches it for the stored row that
' corresponds to a given entity. The three validation overrides are empty, so no checks specific
' to this type run.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    Public Class SchoolTypePrst
        Inherits PersistenceBase(Of Entities.SchoolType)
#Region "Psd"

        ''' <summary>
        ''' pmCxt must be a DaltedexEntities. The cast happens in EntitySet on each use, so a wrong
        ''' context type fails there, not here.
        ''' </summary>
        Public Sub New(pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub
#End Region
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.SchoolType)
            Get
                Return CType(Me.DataContext, DaltedexEntities).SchoolTypes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Entities.SchoolType) As Entities.SchoolType
            ' A row matches only when ClusterCode, PropertyCode and SchoolTypeCode all equal the
            ' given entity's values. For C1/P1/S2, a row C1/P1/S1 is skipped. When no row matches,
            ' First raises an exception instead of returning Nothing.
            FindMatchedEntity = (From X In EntitySet.DefaultIfEmpty()
                                 Where X.ClusterCode = Entity.ClusterCode _
                                 AndAlso X.PropertyCode = Entity.PropertyCode _
                                 AndAlso X.SchoolTypeCode = Entity.SchoolTypeCode _
                                 Select X).First
            Return FindMatchedEntity
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.SchoolType)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.SchoolType)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.SchoolType)
        End Sub

    End Class
End Namespace
