' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/MonthlyAccruedVacationView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class MonthlyAccruedVacationView
    Inherits EmployeeView

#Region "Properties"
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property RecordTypeCode As String
    Public Property RecordTypeName As String
    ''' <summary>
    ''' These amounts are plain Decimal, not nullable, so an unset value reads as zero.
    ''' </summary>
    Public Property VacationAmount As Decimal
    Public Property OpenBalance As Decimal
    Public Property Added As Decimal
    Public Property CloseBalance As Decimal
    Public Property Taken As Decimal
    Public Property Consumed As Decimal

#End Region
End Class
End Namespace
