' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/VacationTypesView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews

    Public Class VacationTypesView

        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationSymbol As String
        ''' <summary>
        ''' An unset value reads False, which is indistinguishable from non-accruing.
        ''' </summary>
        Public Property Accrued As Boolean

    End Class

End Namespace
