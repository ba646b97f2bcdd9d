' Bayan copy of the Daltedex report file Daltedex/Business/Reports/BANKGROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports

''' <summary>
''' Group band that groups report rows by bank, resolving the overridden GroupBand members to the
''' bank fields and options.
''' </summary>
Public Class BankGroupBand
    Inherits GroupBand

    Public Overrides ReadOnly Property FieldName() As FieldName
        Get
            Return FieldName.BankName
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.Bank
        End Get
    End Property

    ''' <summary>
    ''' Name groups on the bank name, while Code and RecordOrder both group on the bank code. An
    ''' option outside these three falls out of the Select and returns Nothing.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.BankCode
            Case GroupBySortingOptions.Name
                Return FieldName.BankName
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.BankCode
        End Select
    End Function

    ''' <summary>
    ''' Makes the same field choice as GetGroupCondition but returns the enum name as text, for
    ''' example "BankName" for Name.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.BankCode.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.BankName.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.BankCode.ToString
        End Select
    End Function

    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.Bank
        End Get
    End Property

End Class
End Namespace
