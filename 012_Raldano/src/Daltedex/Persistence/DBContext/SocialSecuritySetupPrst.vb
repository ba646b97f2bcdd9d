' Lets the generic persistence base reach SocialSecuritySetup rows through a Daltedex context. The
' constructor stores the context, EntitySet pulls the table from it, and FindMatchedEntity finds
' the stored row that corresponds to a given setup entity.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Namespace Daltedex.Persistence.DBContext
    Public Class SocialSecuritySetupPrst
        Inherits PersistenceBase(Of SocialSecuritySetup)
        ''' <summary>
        ''' Every query from this instance goes through the context saved here in the inherited
        ''' DataContext.
        ''' </summary>
        Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of SocialSecuritySetup)
            Get
                ' The constructor accepts any DbContext, but this DirectCast throws
                ' InvalidCastException unless the context is DaltedexEntities.
                Return DirectCast(DataContext, Raldano.Daltedex.EntityFramework.DaltedexEntities).SocialSecuritySetups
            End Get
        End Property
        Protected Overrides Function FindMatchedEntity(ByVal Entity As SocialSecuritySetup) As SocialSecuritySetup
           ' A setup is identified by ClusterCode together with PropertyCode, and First throws
           ' instead of returning Nothing when neither table row matches both values.
           Return (From X As SocialSecuritySetup In EntitySet.DefaultIfEmpty Where X.ClusterCode=Entity.ClusterCode andalso X.PropertyCode=Entity.PropertyCode).First
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As SocialSecuritySetup)
         
        End Sub
	
        Protected Overrides Sub ValidateInsert(ByRef Entity As SocialSecuritySetup)
         
        End Sub
	
        ''' <summary>
        ''' Like the delete and insert overrides, this takes the entity ByRef and leaves it as
        ''' passed.
        ''' </summary>
        Protected Overrides Sub ValidateUpdate(ByRef Entity As SocialSecuritySetup) 

        End Sub
    End Class
End Namespace
