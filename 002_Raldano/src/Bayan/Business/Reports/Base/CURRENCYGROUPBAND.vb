' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CURRENCYGROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
''' <summary>
''' Groups a report's rows by currency. The band shows the currency name, marks the field as a
''' currency, and turns the chosen group sort option into the field that the groups break and sort
''' on.
''' </summary>
Public Class CurrencyGroupBand
    Inherits UsedGroupBand

    Public Sub New(ByVal _UsedParameter As Boolean)
        MyBase.New(_UsedParameter)
    End Sub



    Public Overrides ReadOnly Property FieldName() As FieldName
        Get
            Return FieldName.CurrencyName
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.Currency
        End Get
    End Property

    ''' <summary>
    ''' Code and RecordOrder both group on the currency code, and Name groups on the currency name.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.CurrencyCode
            Case GroupBySortingOptions.Name
                Return FieldName.CurrencyName
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.CurrencyCode
        End Select
    End Function

    ''' <summary>
    ''' Gives the same choice as GetGroupCondition, as the field's name in text. Keep the two in
    ''' step, so that the groups sort on the field they break on.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.CurrencyCode.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.CurrencyName.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.CurrencyCode.ToString
        End Select
    End Function


End Class
End Namespace
