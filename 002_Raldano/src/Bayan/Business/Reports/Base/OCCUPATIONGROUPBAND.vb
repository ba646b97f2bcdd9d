' Bayan copy of the Daltedex report file Daltedex/Business/Reports/OCCUPATIONGROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
''' <summary>
''' A group band that groups and sorts report rows by occupation, using the occupation name as its
''' field.
''' </summary>
Public Class OccupationGroupBand
    Inherits GroupBand

    Public Overrides ReadOnly Property FieldName() As FieldName
        Get
            Return FieldName.OccupationName
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.Occupation
        End Get
    End Property
    ''' <summary>
    ''' Code and RecordOrder both group on the occupation code, and Name groups on the name. Any
    ''' other option falls out of the Select and returns the enum's default value.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.OccupationCode
            Case GroupBySortingOptions.Name
                Return FieldName.OccupationName
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.OccupationCode
        End Select
    End Function

    ''' <summary>
    ''' Returns the enum member's name as text, for example "OccupationCode", choosing the same
    ''' field as GetGroupCondition.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.OccupationCode.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.OccupationName.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.OccupationCode.ToString
        End Select
    End Function

    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.Occupation
        End Get
    End Property

End Class
End Namespace
