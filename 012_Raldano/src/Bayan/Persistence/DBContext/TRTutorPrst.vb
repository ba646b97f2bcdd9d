' Binds the generic persistence base to the tutor rows of the Bayan context. The constructor
' stores the context, EntitySet casts it to reach the tutor table, and FindMatchedEntity finds the
' stored tutor whose cluster, property and tutor codes equal the given entity's.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
    Public Class TRTutorPrst
        Inherits PersistenceBase(Of TRTutor)
        Sub New(pmCxt As Data.Entity.DbContext)
            MyBase.DataContext = pmCxt
        End Sub
        Protected Overrides ReadOnly Property EntitySet As IQueryable(Of Entities.TRTutor)
            Get
                ' DirectCast throws unless the stored context is a BayanEntities.
                Return DirectCast(MyBase.DataContext, BayanEntities).TRTutors
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As TRTutor) As TRTutor
            ' Uses the cluster, property and tutor codes together as the lookup key. First throws
            ' when no row matches.
            Return (From X In EntitySet.DefaultIfEmpty
                    Where (X.ClusterCode = Entity.ClusterCode) _
                And (X.PropertyCode = Entity.PropertyCode) _
                And (X.TutorCode = Entity.TutorCode)
                    ).First
        End Function

        ''' <summary>
        ''' The three validation hooks are empty, so this class adds no tutor-specific checks.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As TRTutor)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As TRTutor)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As TRTutor)

        End Sub
    End Class
End Namespace
