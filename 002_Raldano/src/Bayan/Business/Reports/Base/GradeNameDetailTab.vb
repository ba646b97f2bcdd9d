' Bayan copy of the Daltedex report file Daltedex/Business/Reports/GradeNameDetailTab.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Base.Drawing
Namespace Bayan.Business.Reports
''' <summary>
''' Detail-tab description of the grade column. It shows GradeName, left-aligned, under the Grade
''' grouping, and passes its three titles unchanged to GroupDetailTab.
''' </summary>
Public Class GradeNameDetailTab : Inherits GroupDetailTab
    Sub New(ByVal _TabSummaryTitle As String, ByVal _TabDetailTitle As String, ByVal _TotalTabTitle As String)
        MyBase.New(_TabSummaryTitle, _TabDetailTitle, _TotalTabTitle)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.Grade
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.GradeName
    End Function
    ''' <summary>
    ''' Every SortOrder value gives "GradeName", the member name from ToString, so rows in this tab
    ''' sort by grade name whatever sorting option is passed.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Return ReportProcessingMethod.FieldName.GradeName.ToString
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function
    Public Overrides ReadOnly Property GroupBy() As GroupByOptions
        Get
            Return Reports.GroupByOptions.Grade
        End Get
    End Property

End Class
End Namespace
