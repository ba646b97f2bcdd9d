' Binds the generic persistence base to the password policy rows of the Bayan context, matching a
' stored row by its cluster code alone.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    Public Class PasswordPolicySetupPrst
        Inherits PersistenceBase(Of PasswordPolicySetup)
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            MyBase.New
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Entities.PasswordPolicySetup)
            Get
                ' The cast means the context given to the constructor must be a BayanEntities.
                Return CType(DataContext, EntityFramework.BayanEntities).PasswordPolicySetups
            End Get
        End Property

        ''' <summary>
        ''' Only the cluster code is compared, so a cluster is treated as having one policy; if
        ''' several rows share it, First takes one of them, and it throws if none matches.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.PasswordPolicySetup) As Entities.PasswordPolicySetup
            Return (From X In EntitySet.DefaultIfEmpty
                    Where X.ClusterCode = Entity.ClusterCode).First
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.PasswordPolicySetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.PasswordPolicySetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.PasswordPolicySetup)

        End Sub
    End Class
End Namespace
