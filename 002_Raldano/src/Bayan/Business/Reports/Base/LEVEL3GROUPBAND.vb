' Bayan copy of the Daltedex report file Daltedex/Business/Reports/LEVEL3GROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
Public Class Level3GroupBand
    Inherits GroupBand

    ''' <summary>
    ''' Sort text for the third unit level. RecordOrder joins the level-3 record-order field name,
    ''' "|ASC" and the level-3 unit code field name. Unlisted options return Nothing.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.Level3UnitCode.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.Level3UnitName.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.Level3RecordOrder.ToString & "|ASC" & FieldName.Level3UnitCode.ToString
        End Select
    End Function

    ''' <summary>
    ''' The field whose change opens a new level-3 group. Unlisted options give FieldName's zero
    ''' value.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.Level3UnitCode
            Case GroupBySortingOptions.Name
                Return FieldName.Level3UnitName
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.Level3RecordOrder
        End Select
    End Function

    ''' <summary>
    ''' The level-3 unit name is displayed regardless of the chosen sort order.
    ''' </summary>
    Public Overrides ReadOnly Property FieldName() As FieldName
        Get
            Return FieldName.Level3UnitName
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.Level3Unit
        End Get
    End Property

    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.AdminUnitThirdLevel
        End Get
    End Property
End Class
End Namespace
