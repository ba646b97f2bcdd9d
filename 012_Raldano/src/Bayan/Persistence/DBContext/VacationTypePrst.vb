' Gives the shared persistence base access to VacationType rows held in a BayanEntities context.
' The constructor stores the context, EntitySet reads the VacationTypes set from it, and
' FindMatchedEntity uses that set to locate a stored row that shares the given entity's codes.
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
    Public Class VacationTypePrst
        Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of VacationType)
#Region "Shared Definitions"
#End Region
#Region "Constructor(s)"
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub

#End Region
#Region "Abstract implementation"
        Protected Overrides ReadOnly Property EntitySet As IQueryable(Of VacationType)
            Get
                ' The cast means the context passed to the constructor must be a BayanEntities
                ' instance, or this access fails.
                Return CType(DataContext, BayanEntities).VacationTypes
            End Get
        End Property
        Protected Overrides Function FindMatchedEntity(Entity As VacationType) As VacationType
            ' A row matches only when ClusterCode, PropertyCode and VacationTypeCode are all
            ' equal.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.VacationTypeCode = Entity.VacationTypeCode)
        End Function

#End Region
#Region "Validations goes here"
        ''' <summary>
        ''' All three validation bodies are empty, so these overrides add no checks.
        ''' </summary>
        Protected Overrides Sub ValidateInsert(ByRef Entity As VacationType)
        End Sub
        Protected Overrides Sub ValidateUpdate(ByRef Entity As VacationType)
        End Sub
        Protected Overrides Sub ValidateDelete(ByRef Entity As VacationType)
        End Sub
#End Region
    End Class
End Namespace
