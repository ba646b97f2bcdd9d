Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    ''' <summary>
    ''' Data access for ScouterLeaveTypes. A record matches on ClusterCode and LeaveTypeID.
    ''' </summary>
    Public Class ScouterLeaveTypePrst
        Inherits PersistenceBase(Of Entities.ScouterLeaveType)
#Region "Psd"

        ''' <summary>
        ''' pmCxt must be a DaltedexEntities. The cast happens in EntitySet on each use, so a wrong
        ''' context type fails there, not here.
        ''' </summary>
        Public Sub New(pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub
#End Region
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.ScouterLeaveType)
            Get
                Return CType(Me.DataContext, DaltedexEntities).ScouterLeaveTypes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Entities.ScouterLeaveType) As Entities.ScouterLeaveType
            ' Both key fields are compared, so only the given leave type of the cluster matches.
            FindMatchedEntity = (From X In EntitySet.DefaultIfEmpty()
                                 Where X.ClusterCode = Entity.ClusterCode _
                                 AndAlso X.LeaveTypeID = Entity.LeaveTypeID _
                                 Select X).First
            Return FindMatchedEntity
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.ScouterLeaveType)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.ScouterLeaveType)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.ScouterLeaveType)
        End Sub

    End Class
End Namespace
