' Plain row of one vacation type's code, name, symbol and Accrued flag, with no logic.
Namespace Daltedex.Business.Reports.ReportViews

    Public Class VacationTypesView

        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationSymbol As String
        Public Property Accrued As Boolean

    End Class

End Namespace
