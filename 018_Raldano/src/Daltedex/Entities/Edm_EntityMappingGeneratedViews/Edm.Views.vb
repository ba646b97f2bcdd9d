' Supplies Entity Framework with precomputed mapping views for the DaltedexEntities container,
' recording the model and store container names, two validation hashes and a view count.
Namespace Daltedex.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits Global.System.Data.Mapping.EntityViewContainer
        
        Public Sub New()
            MyBase.New
            Me.EdmEntityContainerName = "DaltedexEntities"
            Me.StoreEntityContainerName = "DaltedexModelStoreContainer"
            ' These hashes must match ones computed from the current mapping, so any model or
            ' mapping change requires regenerating them.
            Me.HashOverMappingClosure = "1fffab463baed8b17197b20aa15a11ec3592133c43399cdaa7e9ec7117701e9f"
            Me.HashOverAllExtentViews = "08719b57fadb178a97f42360ea5f64af8240627ebe4b75e57a0f61f89156a137"
            ' Number of views this container reports to the framework.
            Me.ViewCount = 676
        End Sub
    End Class
End Namespace
