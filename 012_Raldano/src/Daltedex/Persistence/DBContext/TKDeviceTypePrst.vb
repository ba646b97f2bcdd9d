' Supplies the generic persistence base with the TKDeviceType set and a key-match lookup, both
' read from the context given at construction. The three validation hooks add no checks of their
' own.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt
Namespace Daltedex.Persistence.DBContext
    Public Class TKDeviceTypePrst
        Inherits PersistenceBase(Of TKDeviceType)

#Region "Constructors"

        ''' <summary>
        ''' The context is stored as given; its type is checked only when EntitySet casts it.
        ''' </summary>
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub

#End Region

#Region "Methods & Functions"

        Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of TKDeviceType)
            Get
                ' The context given to the constructor must be a DaltedexEntities, or this cast
                ' fails with InvalidCastException.
                Return CType(DataContext, DaltedexEntities).TKDeviceTypes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As TKDeviceType) As TKDeviceType
            ' A row matches when both ClusterCode and DeviceTypeCode are equal; when rows exist
            ' but none match, First throws InvalidOperationException.
            Return EntitySet.DefaultIfEmpty().First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.DeviceTypeCode = Entity.DeviceTypeCode)
        End Function

        ''' <summary>
        ''' Empty, so deletes pass with no extra validation here, as do inserts and updates below.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As TKDeviceType)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As TKDeviceType)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As TKDeviceType)

        End Sub
#End Region

    End Class
End Namespace
