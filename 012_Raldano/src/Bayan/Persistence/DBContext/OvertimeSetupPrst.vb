' Binds the generic persistence base to the overtime setup rows of the Bayan Entity Framework
' context, and defines how a stored row is matched by cluster and property code.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    Public Class OvertimeSetupPrst
        Inherits PersistenceBase(Of OvertimeSetup)
        ''' <summary>
        ''' DataContext must hold a BayanEntities, because EntitySet casts it to that type and
        ''' throws an InvalidCastException otherwise.
        ''' </summary>
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            MyBase.New
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Entities.OvertimeSetup)
            Get
                Return CType(DataContext, EntityFramework.BayanEntities).OvertimeSetups
            End Get
        End Property

        ''' <summary>
        ''' Cluster and property code together identify a row; when none matches, First throws
        ''' instead of returning Nothing.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.OvertimeSetup) As Entities.OvertimeSetup
            Return (From X In EntitySet.DefaultIfEmpty
                    Where X.ClusterCode = Entity.ClusterCode _
                        And X.PropertyCode = Entity.PropertyCode).First
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.OvertimeSetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.OvertimeSetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.OvertimeSetup)

        End Sub
    End Class
End Namespace
