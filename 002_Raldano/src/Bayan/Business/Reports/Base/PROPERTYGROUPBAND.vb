' Bayan copy of the Daltedex report file Daltedex/Business/Reports/PROPERTYGROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
''' <summary>
''' Property Group Bands.
''' </summary>
Public Class PropertyGroupBand
    Inherits GroupBand

    ''' <summary>
    ''' Property rows are labelled by name, while FieldType below is PropertyCode.
    ''' </summary>
    Public Overrides ReadOnly Property FieldName() As Raldano.Bayan.Business.Reports.ReportProcessingMethod.FieldName
        Get
            Return FieldName.PropertyName
        End Get
    End Property

    ''' <summary>
    ''' The field type is PropertyCode even though the displayed field is the property name.
    ''' </summary>
    Public Overrides ReadOnly Property FieldType() As Raldano.Bayan.Business.Reports.ReportProcessingMethod.FieldType
        Get
            Return FieldType.PropertyCode
        End Get
    End Property

    ''' <summary>
    ''' Code and RecordOrder both group on the property code, and Name groups on the name. Any
    ''' option not listed returns the enum's default value.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As Raldano.Bayan.Business.Reports.ReportProcessingMethod.FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.PropertyCode
            Case GroupBySortingOptions.Name
                Return FieldName.PropertyName
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.PropertyCode
        End Select
    End Function

    ''' <summary>
    ''' The sort key is the field member's name as a string, for example "PropertyName". An unlisted
    ''' option returns Nothing.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.PropertyCode.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.PropertyName.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.PropertyCode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Identifies this band as the property grouping among the group-by options.
    ''' </summary>
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.PropertyGroup
        End Get
    End Property

End Class
End Namespace
