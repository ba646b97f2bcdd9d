' Gives the shared persistence base its Occupation data from an Entity Framework context: the
' constructor stores the context, EntitySet reads its Occupations set, and FindMatchedEntity
' locates a stored row by its three-part key.
Imports Raldano.Bayan
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core
Imports Raldano.Core.Framework
Imports System.Data.Entity
Imports System.Linq


Namespace Bayan.Persistence.DBContext
    Public Class OccupationPrst
        Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Raldano.Bayan.Entities.Occupation)

        Public Sub New(pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub


        ''' <summary>
        ''' The context passed to the constructor must be a BayanEntities, because the conversion
        ''' here fails at run time for any other DbContext.
        ''' </summary>
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.Occupation)
            Get
                Dim oContext As Raldano.Bayan.EntityFramework.BayanEntities = Me.DataContext
                Return oContext.Occupations
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Entities.Occupation) As Entities.Occupation
            ' A row matches only when ClusterCode, PropertyCode and OccupationCode all equal those
            ' of the given entity.
            Return EntitySet.DefaultIfEmpty().First(Function(X) X.ClusterCode = Entity.ClusterCode _
                    AndAlso X.PropertyCode = Entity.PropertyCode _
                    AndAlso X.OccupationCode = Entity.OccupationCode)
        End Function


        ''' <summary>
        ''' All three validation overrides are empty, so deletes, inserts and updates run with no
        ''' checks from this class.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.Occupation)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.Occupation)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.Occupation)

        End Sub

    End Class
End Namespace
