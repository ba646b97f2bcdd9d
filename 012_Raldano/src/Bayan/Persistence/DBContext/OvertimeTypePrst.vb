' Binds the generic persistence base to the overtime type rows of the Bayan context, where a row
' is matched by cluster, property and overtime type code.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    Public Class OvertimeTypePrst
        Inherits PersistenceBase(Of OvertimeType)
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            MyBase.New
            DataContext = pmCxt
        End Sub

        ''' <summary>
        ''' The cast means the context given to the constructor must be a BayanEntities.
        ''' </summary>
        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Entities.OvertimeType)
            Get
                Return CType(DataContext, EntityFramework.BayanEntities).OvertimeTypes
            End Get
        End Property

        ''' <summary>
        ''' All three codes must be equal, so one property can hold several overtime types; First
        ''' throws when no row matches.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.OvertimeType) As Entities.OvertimeType
            Return (From X In EntitySet.DefaultIfEmpty
                    Where X.ClusterCode = Entity.ClusterCode _
                        And X.PropertyCode = Entity.PropertyCode _
                        And X.OTTypeCode = Entity.OTTypeCode).First
        End Function

        ''' <summary>
        ''' The three validation hooks are empty, so no check is added for deletes, inserts or
        ''' updates.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.OvertimeType)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.OvertimeType)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.OvertimeType)

        End Sub
    End Class
End Namespace
