' Bayan copy of the Daltedex report file Daltedex/Business/Reports/VacationDetailTab.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Base.Drawing
Namespace Bayan.Business.Reports
''' <summary>
''' Detail tab that shows the vacation type name, reports its field type as Vacation, aligns left
''' and has no format string.
''' </summary>
Public Class VacationDetailTab : Inherits DetailTab
    Sub New(ByVal _TabTitle As String)
        MyBase.New(_TabTitle)
    End Sub
    Public Overrides ReadOnly Property FieldType() As ReportProcessingMethod.FieldType
        Get
            Return ReportProcessingMethod.FieldType.Vacation
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As ReportProcessingMethod.FieldName
        Return ReportProcessingMethod.FieldName.VacationTypeName
    End Function

    ''' <summary>
    ''' HRDCode sorts by vacation type code and HRDName sorts by name. Any other sorting option
    ''' returns Nothing.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As ReportSortingOption) As String
        Select Case SortOrder
            Case Reports.ReportSortingOption.HRDCode
                Return ReportProcessingMethod.FieldName.VacationTypeCode.ToString
            Case ReportSortingOption.HRDName
                Return ReportProcessingMethod.FieldName.VacationTypeName.ToString
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Always False, so no format string is applied to the vacation name column.
    ''' </summary>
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
