' Provides persistence for bank branches by binding the generic base to the BankBranches set,
' where a branch is identified by cluster code, property code and branch code together.
Imports System.Data.Entity

Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
Public Class BankBranchPrst
    Inherits PersistenceBase(Of BankBranch)
   Sub New(ByVal pmCxt As Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of BankBranch)
        Get
            ' The cast fails unless the constructor received a BayanEntities context.
            Return CType(DataContext, BayanEntities).BankBranches
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As BankBranch) As BankBranch
        ' All three codes must match, and First throws when no branch matches.
        Return ( _
        From X In EntitySet.DefaultIfEmpty() _
        Where _
        (X.ClusterCode = Entity.ClusterCode) And (X.PropertyCode = Entity.PropertyCode) And (X.BankBranchCode = Entity.BankBranchCode) _
        ).First
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As BankBranch)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BankBranch)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BankBranch)
    End Sub

End Class
End Namespace
