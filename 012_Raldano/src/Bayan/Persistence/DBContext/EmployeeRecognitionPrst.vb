Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeRecognition records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class EmployeeRecognitionPrst
    Inherits PersistenceBase(Of EmployeeRecognition)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeRecognition)
        Get
            Return CType(DataContext, BayanEntities).EmployeeRecognitions
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and RecognitionID all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeRecognition) As EmployeeRecognition
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.RecognitionID = Entity.RecognitionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeRecognition)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeRecognition)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeRecognition)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
