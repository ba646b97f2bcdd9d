Imports Raldano.Daltedex.Entities
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
Public Class BonusSalarySetupPrst : Inherits PersistenceBase(Of BonusSalarySetup)


    ''' <summary>
    ''' The context must be a DaltedexEntities instance, since EntitySet casts it and fails for any
    ''' other DbContext.
    ''' </summary>
    Public Sub New(pmCxt As System.Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As IQueryable(Of BonusSalarySetup)
        Get
            Return CType(DataContext, DaltedexEntities).BonusSalarySetups
        End Get
    End Property

    ''' <summary>
    ''' Matches on the ClusterCode and PropertyCode pair together; First throws when no stored setup
    ''' has both values.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As BonusSalarySetup) As BonusSalarySetup
        Return (From x In EntitySet.DefaultIfEmpty()
                    Where x.ClusterCode = Entity.ClusterCode AndAlso
                    x.PropertyCode = Entity.PropertyCode).First()
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As BonusSalarySetup)
        '[Begin Developer Region Delete Validation]



        '[End Developer Region Delete Validation]
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BonusSalarySetup)
        '[Begin Developer Region Insert Validation]



        '[End Developer Region Insert Validation]
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BonusSalarySetup)
        '[Begin Developer Region Update Validation]



        '[End Developer Region Update Validation]
    End Sub
End Class
End Namespace
