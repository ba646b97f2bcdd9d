' Bayan copy of the Daltedex report file Daltedex/Business/Reports/DOCUMENTGROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports

''' <summary>
''' A group band that groups report rows by document, reporting the document number as its field and
''' field type and Document as its group-by option.
''' </summary>
Public Class DocumentGroupBand
    Inherits GroupBand

    Public Overrides ReadOnly Property FieldName() As FieldName
        Get
            Return FieldName.DocumentNumber
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.DocumentNumber
        End Get
    End Property

    ''' <summary>
    ''' All three sort options give the same group field, DocumentNumber, so the chosen sort order
    ''' does not change how documents are grouped.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.DocumentNumber
            Case GroupBySortingOptions.Name
                Return FieldName.DocumentNumber
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.DocumentNumber
        End Select
    End Function

    ''' <summary>
    ''' Likewise returns the enum member's name, "DocumentNumber", as the sort text for each of the
    ''' three options.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.DocumentNumber.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.DocumentNumber.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.DocumentNumber.ToString
        End Select
    End Function

    ''' <summary>
    ''' Identifies this band as the Document option of GroupByOptions.
    ''' </summary>
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.Document
        End Get
    End Property

End Class
End Namespace
