' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' Cross-tab components: a cross-tab holds row and column headers (grouping on a value
' expression), summaries (a value summed, counted... per cell), totals and titles.
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.CrossTab.Core

Namespace Stimulsoft.Report.CrossTab.Core

    Public Enum StiSummaryType
        None
        Sum
        Average
        Min
        Max
        Count
        CountDistinct
        Image
    End Enum

    Public Enum StiSummaryValues
        AllValues
        SkipZerosAndNulls
        SkipNulls
    End Enum

    Public Enum StiSortDirection
        Asc
        Desc
        None
    End Enum

    Public Enum StiSortType
        ByValue
        ByDisplayValue
        Ascending
        Descending
    End Enum

End Namespace

Namespace Stimulsoft.Report.CrossTab

    ''' <summary>Value expression of a cross-tab header or summary.</summary>
    Partial Public Class StiCrossValueExpression
        Inherits StiExpression
        Public Sub New()
        End Sub
        Public Sub New(ByVal value As String)
            MyBase.New(value)
        End Sub
    End Class

    ''' <summary>A cross-tab: its fields are its components, named after the cross-tab (Name_Row1, Name_Sum1...).</summary>
    Partial Public Class StiCrossTab
        Inherits StiContainer
        Public Property DataSourceName As String = ""
        Public Property DataRelationName As String = ""
    End Class

    Partial Public Class StiCrossField
        Inherits StiText
    End Class

    ''' <summary>A row or column header: groups the data on Value and shows DisplayValue.</summary>
    Partial Public MustInherit Class StiCrossHeader
        Inherits StiCrossField
        Public Property Value As StiExpression = New StiCrossValueExpression()
        Public Property DisplayValue As StiExpression = New StiCrossValueExpression()
        Public Property ShowTotal As Boolean = True
        Public Property SortDirection As StiSortDirection = StiSortDirection.Asc
        Public Property SortType As StiSortType = StiSortType.ByValue
    End Class

    Partial Public Class StiCrossRow
        Inherits StiCrossHeader
    End Class

    Partial Public Class StiCrossColumn
        Inherits StiCrossHeader
    End Class

    ''' <summary>A cell value: Value summarised by Summary over the rows of its row and column.</summary>
    Partial Public Class StiCrossSummary
        Inherits StiCrossField
        Public Property Value As StiExpression = New StiCrossValueExpression()
        Public Property Summary As StiSummaryType = StiSummaryType.Sum
        Public Property SummaryValues As StiSummaryValues = StiSummaryValues.AllValues
    End Class

    Partial Public Class StiCrossTotal
        Inherits StiCrossField
    End Class

    Partial Public Class StiCrossRowTotal
        Inherits StiCrossTotal
    End Class

    Partial Public Class StiCrossColumnTotal
        Inherits StiCrossTotal
    End Class

    Partial Public Class StiCrossTitle
        Inherits StiCrossField
    End Class

    Partial Public Class StiCrossSummaryHeader
        Inherits StiCrossField
    End Class

End Namespace
