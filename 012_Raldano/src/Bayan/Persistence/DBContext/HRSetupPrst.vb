' Adapts the shared persistence base class to HRSetup records by giving it the record set from the
' supplied context and the key used to match an existing record.
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt
Namespace Bayan.Persistence.DBContext
Public Class HRSetupPrst

    Inherits PersistenceBase(Of HRSetup)

#Region "Ctor"

    Public Sub New(pmCxt As Data.Entity.DbContext)
        MyBase.New
        ' The context is kept for EntitySet, which needs it to be a BayanEntities.
        Me.DataContext = pmCxt
    End Sub

#End Region

#Region "Vars"

#End Region

#Region "Properties"


    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of HRSetup)
        Get
            ' DirectCast throws InvalidCastException if the context is not a BayanEntities.
            Return DirectCast(Me.DataContext, BayanEntities).HRSetups
        End Get
    End Property

#End Region

#Region "Methods"

    Protected Overrides Function FindMatchedEntity(Entity As HRSetup) As HRSetup
        ' An existing record is identified by the ClusterCode and PropertyCode pair together.
        Return Me.EntitySet.DefaultIfEmpty().First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode)
    End Function

#End Region

#Region "Validators"

    ''' <summary>
    ''' Deletes, inserts and updates get no extra checks here.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As HRSetup)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As HRSetup)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As HRSetup)
    End Sub

#End Region

End Class
End Namespace
