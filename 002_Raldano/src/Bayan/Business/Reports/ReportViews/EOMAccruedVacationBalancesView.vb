' Report row on MonthlyPayrollEmployeeView giving a closing balance per vacation type and record
' type.
Namespace Bayan.Business.Reports.ReportViews
    Public Class EOMAccruedVacationBalancesView
        Inherits MonthlyPayrollEmployeeView

#Region " Properties "
        Public Property RecordTypeCode As String
        Public Property RecordTypeName As String

        ''' <summary>
        ''' Non-nullable here, so an unset balance reads as 0.
        ''' </summary>
        Public Property CloseBalance As Decimal
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
#End Region


    End Class
End Namespace
