' Bayan copy of the Daltedex report file Daltedex/Business/Reports/BANKBRANCHGROUPBAND.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
''' <summary>
''' Group band that groups report rows by bank branch, resolving the overridden GroupBand members to
''' the bank branch fields and options.
''' </summary>
Public Class BankBranchGroupBand
    Inherits GroupBand

    Public Overrides ReadOnly Property FieldName() As FieldName
        Get
            Return FieldName.BankBranchName
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.BankBranch
        End Get
    End Property

    ''' <summary>
    ''' Name groups on the branch name, while Code and RecordOrder both group on the branch code. An
    ''' option outside these three falls out of the Select and returns Nothing.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.BankBranchCode
            Case GroupBySortingOptions.Name
                Return FieldName.BankBranchName
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.BankBranchCode
        End Select
    End Function

    ''' <summary>
    ''' Makes the same field choice as GetGroupCondition but returns the enum name as text, for
    ''' example "BankBranchCode" for Code.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.BankBranchCode.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.BankBranchName.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.BankBranchCode.ToString
        End Select
    End Function

    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.BankBranch
        End Get
    End Property

End Class
End Namespace
