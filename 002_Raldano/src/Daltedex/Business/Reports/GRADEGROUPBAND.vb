' Describes a report group band for grades, displaying GradeName under field type Grade and
' reporting GroupByOptions.Grade. The sort option selects GradeCode or GradeName, applied alike to
' the group break and to the text of the sort key. The fully qualified return types name the same
' FieldName and FieldType that the imported ReportProcessingMethod exposes elsewhere.
Imports Raldano.Daltedex.Business.Reports.ReportProcessingMethod
Imports Raldano.Daltedex.Resources
Namespace Daltedex.Business.Reports
Public Class GradeGroupBand
    Inherits GroupBand

    Public Overrides ReadOnly Property FieldName() As Raldano.Daltedex.Business.Reports.ReportProcessingMethod.FieldName
        Get
            Return FieldName.GradeName
        End Get
    End Property

    Public Overrides ReadOnly Property FieldType() As Raldano.Daltedex.Business.Reports.ReportProcessingMethod.FieldType
        Get
            Return FieldType.Grade
        End Get
    End Property

    ''' <summary>
    ''' Code and RecordOrder both map to GradeCode and Name maps to GradeName. Any other value
    ''' reaches End Function and returns Nothing.
    ''' </summary>
    Public Overrides Function GetGroupCondition(ByVal SortOrder As GroupBySortingOptions) As Raldano.Daltedex.Business.Reports.ReportProcessingMethod.FieldName
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.GradeCode
            Case GroupBySortingOptions.Name
                Return FieldName.GradeName
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.GradeCode
        End Select
    End Function

    ''' <summary>
    ''' Matches GetGroupCondition case by case but returns the field's ToString text for use as the
    ''' sort key.
    ''' </summary>
    Public Overrides Function GetGroupSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.Code
                Return FieldName.GradeCode.ToString
            Case GroupBySortingOptions.Name
                Return FieldName.GradeName.ToString
            Case GroupBySortingOptions.RecordOrder
                Return FieldName.GradeCode.ToString
        End Select
    End Function

    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return GroupByOptions.Grade
        End Get
    End Property

End Class
End Namespace
