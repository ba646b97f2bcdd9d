' The workflow requests of a property, which the report bases and the custom-report data sources read
' (FunctionsModule.GetRequestsByPropertyCode(DataContext, ...) and DataContext.GetRequestsByPropertyCode(...)).
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports
Partial Module FunctionsModule

    ''' <summary>The workflow requests of the cluster and property.</summary>
    <Extension()>
    Public Function GetRequestsByPropertyCode(DataContext As BayanEntities, ClusterCode As String, PropertyCode As String) As IQueryable(Of WFRequest)
        Return DataContext.Set(Of WFRequest)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode)
    End Function

End Module
End Namespace
