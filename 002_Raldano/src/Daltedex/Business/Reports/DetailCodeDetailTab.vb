' Defines a left-aligned, unformatted detail column that shows the raw detail code. Its sort
' mapping ignores the chosen option and always sorts by the detail code.
Imports Stimulsoft.Base.Drawing
Namespace Daltedex.Business.Reports
Public Class DetailCodeDetailTab : Inherits DetailTab
    Sub New(ByVal _TabTitle As String)
        MyBase.New(_TabTitle)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.DetailCode
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.DetailCode
    End Function

    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        ' SortOrder is never read, so every option sorts by "DetailCode". This includes the
        ' options that other tabs answer with Nothing.
        Return ReportProcessingMethod.FieldName.DetailCode.ToString
    End Function

    Public Overloads Overrides ReadOnly Property HaveFormatString() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return StiTextHorAlignment.Left
    End Function

End Class
End Namespace
