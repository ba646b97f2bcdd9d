Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeTicket records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeeTicketPrst
    Inherits PersistenceBase(Of EmployeeTicket)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeTicket)
        Get
            Return DataContext.Set(Of EmployeeTicket)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, AgeGroupCode,
    ''' AdjustmentFlag and TicketDate all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeTicket) As EmployeeTicket
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.AgeGroupCode = Entity.AgeGroupCode AndAlso
                                                               X.AdjustmentFlag = Entity.AdjustmentFlag AndAlso
                                                               X.TicketDate = Entity.TicketDate)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeTicket)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeTicket)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeTicket)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
