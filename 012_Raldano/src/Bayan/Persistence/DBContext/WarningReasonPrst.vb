' Connects the shared persistence base to WarningReason rows in a BayanEntities context. The
' context comes in through the constructor, EntitySet exposes its WarningReasons set, and
' FindMatchedEntity searches that set for the row whose codes equal the given entity's.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
    Public Class WarningReasonPrst
        Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of WarningReason)
#Region "Shared Definitions"
#End Region
#Region "Constructor(s)"
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
			' EntitySet later casts this context to BayanEntities, so a context of another type
			' fails there.
			DataContext = pmCxt
		End Sub
#End Region
#Region "Abstract implementation"
        Protected Overrides ReadOnly Property EntitySet As IQueryable(Of WarningReason)
            Get
                Return CType(DataContext, BayanEntities).WarningReasons
            End Get
        End Property
        Protected Overrides Function FindMatchedEntity(Entity As WarningReason) As WarningReason
            ' Cluster, property and warning reason codes must all agree for a row to match.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.WarningReasonCode = Entity.WarningReasonCode)
        End Function

#End Region
#Region "Validations goes here"
        ''' <summary>
        ''' These overrides are empty, so delete, insert and update run with no extra validation
        ''' here.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As WarningReason)
		End Sub
		Protected Overrides Sub ValidateInsert(ByRef Entity As WarningReason)
		End Sub
		Protected Overrides Sub ValidateUpdate(ByRef Entity As WarningReason)
		End Sub
#End Region
	End Class
End Namespace
