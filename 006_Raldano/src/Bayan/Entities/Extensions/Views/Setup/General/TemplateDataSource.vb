' Plain data holders for a coded data source and its items, with no behavior.
Imports Raldano.Bayan.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.General
Public Class TemplateDataSource

    Property DataSourceCode As String
    Property DataSourceName As String

    ''' <summary>
    ''' Starts as an empty list, so items can be added right after construction.
    ''' </summary>
    Property DataSourceItems As New List(Of DataSourceItem)

End Class

Public Class DataSourceItem
    Property DataSourceName As String
    Property DataSourceCode As String
    Property ItemName As String
    Property ItemDisplayName As String
    Property ItemDescription As String
End Class
End Namespace
