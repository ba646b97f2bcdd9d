' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ACCOUNTGROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
''' <summary>
''' Group band that groups and sorts report rows by account number. Each member returns a fixed
''' value, so no caller input changes how it behaves.
''' </summary>
Public Class AccountGroupBand
    Inherits GroupBand

    Public Overrides ReadOnly Property FieldName() As FieldName
        Get
            Return FieldName.AccountName
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.AccountNumber
        End Get
    End Property

    ''' <summary>
    ''' The sort option is ignored: the group condition is account number for any value passed.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As FieldName
        Return FieldName.AccountNumber
    End Function

    ''' <summary>
    ''' Also ignores the sort option, and returns the string form of FieldName.AccountNumber as the
    ''' sort key.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Return FieldName.AccountNumber.ToString
    End Function

    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.AccountNumber
        End Get
    End Property

End Class
End Namespace
